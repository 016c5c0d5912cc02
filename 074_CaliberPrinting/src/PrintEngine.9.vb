' Builds one escrow document for a unit account and queues it for printing. It fetches a single
' data row from a stored procedure and loads the template's RTF. It then expands "[cf_" codes
' through GetEDValue against arCFC and replaces each template field code with either RTF picture
' groups (hex-encoded image bytes) or formatted text. The finished RTF is written to a temporary
' file and added to mDocuments as a PrintDocument. Missing data or an unloaded template returns
' False with eMsg set; errors from several steps are joined in eMsg with "|".
Imports Common_Objects
Imports EOPdf = ThirdPartyPrinting.EO.Pdf
Imports Reports
Imports System.Runtime.InteropServices
Imports DevExpress.XtraPrinting.Native.PropertyGridTree
Imports System.Runtime.CompilerServices
Imports AlmeVo
Imports System.Drawing.Printing
Imports System.Drawing.Printing.PrintDocument
Imports LoggingService
Imports StaticObjects
Imports System.IO
Imports SharedObjects
Partial Public Class PrintEngine

#Region "NOT CMPI Packet (escrow, inspection, adhoc, etc."
    ''' <summary>
    ''' Returns False only when the data table is absent or empty, or the template did not yield
    ''' RTF. Any later path returns True, including when the temp file could not be written; that
    ''' failure is only logged and shown in a message box.
    ''' </summary>
    Public Function GenerateEscrowDocument(ByVal TemplateID As Integer, ByVal arCFC As ArrayList, ByVal UnitAccountID As Integer, ByVal ClosingDate As Date, ByVal Preparer As String, ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Shared.Print Engine", False)
        ' Times the whole call; the Finally block logs the elapsed milliseconds whether the method
        ' returns or throws.
        Dim swTotal As Stopwatch = Stopwatch.StartNew()
        Try
            Dim DataSet As New DataSet
            Dim DR As DataRow
            Dim Template As Template = LoadTemplate(TemplateID)
            Dim doOtherFields As Boolean = False
            Dim bSuccess As Boolean = False
            Dim sSQL As String = ""
            Dim eMsg2 As String = ""

            ' Runs before this call creates its temp file, so the file added below is not affected
            ' by this cleanup.
            CleanUpTempFolder(New ArrayList)

            'GetData
            Try
                ' The procedure is keyed on both the unit account and the closing date, and only
                ' the first returned row is used for every field code.
                sSQL = "EXEC GetEscrowDocsPrintInfoFromUnitAccountID " & iNull(UnitAccountID, 1) & ", " & dNull(ClosingDate, 1)

                If DT.SelectFill(sSQL, "Data", DataSet, eMsg) Then
                    ' bSuccess becomes True only when at least one row came back; it is one of the
                    ' two gates checked before any substitution.
                    If DataSet.Tables("Data") IsNot Nothing AndAlso DataSet.Tables("Data").Rows.Count > 0 Then
                        DR = DataSet.Tables("Data").Rows(0)
                        bSuccess = True
                    End If
                Else
                    If eMsg2 <> "" Then
                        If eMsg = "" Then
                            eMsg = eMsg2
                        Else
                            eMsg &= "|" & eMsg2
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Exceptions while fetching are logged and appended to eMsg rather than rethrown,
                ' so control still reaches the table checks below.
                Dim pe As New ErrorReporting.PrintErrors
                pe.LogPrintError(AlmeVo.Enums.ObjectTypes.Escrow_Document_Template, TemplateID, ErrorReporting.Enums.PrintingErrors.RetrieveTemplateError, ex.ToString, ex.StackTrace, gUsr.RefID, DT)
                If eMsg = "" Then eMsg = ex.Message Else eMsg &= "|" & ex.Message
            End Try

            ' A missing table returns with whatever eMsg the fetch left. An empty table replaces
            ' eMsg with a fixed message instead of appending to it.
            If DataSet.Tables("Data") Is Nothing Then
                Return False
            ElseIf DataSet.Tables("Data").Rows.Count = 0 Then
                eMsg = "Unable to find data for the given Unit Account."
                Return False
            End If
            DR = DataSet.Tables("Data").Rows(0)

            'gather the rest from the new rtf
            If Template IsNot Nothing Then
                ' doOtherFields is set only when loading succeeds and the template has non-empty
                ' RTF flagged as RTF. Because "And" does not short-circuit, both sides are
                ' evaluated.
                If Template.LoadRTFDocument(eMsg) Then
                    If Template.RTF <> "" And Template.IsRTF = True Then doOtherFields = True
                Else
                    Dim pe As New ErrorReporting.PrintErrors
                    pe.LogPrintError(AlmeVo.Enums.ObjectTypes.Escrow_Document_Template, TemplateID, ErrorReporting.Enums.PrintingErrors.RetrieveTemplateError, eMsg, "", gUsr.RefID, DT)
                End If
            End If
            ' Covers both a Nothing template and a failed load; a default message is supplied only
            ' if nothing earlier wrote to eMsg.
            If doOtherFields = False Then
                If eMsg = "" Then eMsg = "The template (id=" & TemplateID & ") failed to load properly."
                Return False
            End If

            ' Given the early returns above, both flags are already True here.
            If bSuccess And doOtherFields Then

                'REPLACE THE EDFIELD CODES IN THE DOCUMENT
                Dim doc As String = Template.RTF.Replace("\v0 ]", "\v0]")
                Dim oi As Integer
                Dim mtch As String
                ' The RTF has had "\v0 ]" collapsed to "\v0]" above, so the hidden-ID keys built
                ' later match. Each pass takes the first "[cf_" through the next "]" (e.g.
                ' "[cf_12]"), and Replace swaps every occurrence of that exact code. The loop
                ' stops once GetEDValue's results leave no "[cf_" behind.
                While (doc.IndexOf("[cf_") >= 0)
                    oi = doc.IndexOf("[cf_")
                    mtch = doc.Substring(oi, doc.IndexOf("]", oi) - oi + 1)
                    doc = doc.Replace(mtch, GetEDValue(mtch, arCFC))
                End While

                Dim fldString As String

                'Replace the database information
                For Each fc As TemplateFieldCode In Template.FieldCodes
                    ' sfn is the code without brackets, e.g. "[PlatImage]" becomes "PlatImage". It
                    ' is used both as the data column name and as the key for the special cases
                    ' below.
                    fldString = fc.Code
                    Dim sfn As String = fldString.Replace("[", "").Replace("]", "")
                    Dim newText = ""
                    If fc.IsImage Then

                        ' An image code whose name is neither a column nor "pictures" is skipped,
                        ' so its code stays in the document unchanged.
                        If DR.Table.Columns.Contains(sfn) Or sfn.ToLower = "pictures" Then
                            Dim text As String = ""
                            ' Decides whether the captioned layout must open and close its own
                            ' outer table row, or can rely on the surrounding table.
                            Dim IsInsideTable As Boolean = IsFieldCodeInsideATable(doc, fc)

                            'Translate the images into text to place in the template.
                            Dim bList As New List(Of Picture)
                            Dim Pic As Picture

                            Dim memStream As MemoryStream

                            Dim picHeight As Integer
                            Dim picWidth As Integer

                            Dim r As Integer

                            'Populate the BList list object with Picture objects
                            If sfn.ToLower = "pictures" Then

                                ' For "pictures", r is filled with the unit's UnitID from
                                ' UnitAccounts. If that lookup fails, the failure is logged and r
                                ' stays 0 when the list is requested.
                                r = 0

                                'We need to check if there are pictures for this unit
                                sSQL = "SELECT UnitID FROM UnitAccounts WHERE UnitAccountID = " & iNull(UnitAccountID, 1)
                                If Not DT.SelectScalarInteger(sSQL, r, eMsg) Then
                                    Dim pe As New ErrorReporting.PrintErrors
                                    pe.LogPrintError(AlmeVo.Enums.ObjectTypes.Escrow_Document_Template, TemplateID, ErrorReporting.Enums.PrintingErrors.RetrieveTemplateError, eMsg, "", gUsr.RefID, DT)
                                End If

                                bList = GetPictureList(AlmeVo.Enums.ObjectTypes.Unit, fc, r)
                            Else

                                ' A DBNull column leaves bList empty, so the field code is later
                                ' replaced with an empty string.
                                If Not IsDBNull(DR(sfn)) Then
                                    Pic = New Picture
                                    memStream = New MemoryStream
                                    'the col is the name of the selected field in the data table
                                    Pic.Bin = DR(sfn)

                                    ' Plat images are passed through GetPlatImage with the row's
                                    ' LocX, LocY and UnitID before they are decoded.
                                    If sfn.ToLower = "platimage" Then

                                        Pic.Bin = GetPlatImage(AlmeVo.Enums.ObjectTypes.Plat, Pic.Bin, iNull(DR("LocX")), iNull(DR("LocY")), iNull(DR("UnitID")), AlmeVo.Enums.ObjectTypes.Unit)
                                    End If

                                    memStream.Write(Pic.Bin, 0, Pic.Bin.Length)

                                    ' The decoded image is needed only for its width and height.
                                    ' The bytes in Pic.Bin are what get embedded.
                                    Pic.Image = Image.FromStream(memStream)

                                    If bList Is Nothing Then bList = New List(Of Picture)

                                    bList.Add(Pic)

                                    memStream.Close()
                                    memStream.Dispose()
                                    GCwrap.Collect()

                                End If

                            End If

                            'Generate the pictures/quotes content
                            'of the template
                            For Each Picture As Picture In bList
                                ' Every picture in bList contributes one RTF group to text, in
                                ' list order, and all of them replace the same field code.
                                Dim sbText As New System.Text.StringBuilder
                                'Get the height and the width if the 
                                'picture(s)
                                Dim strFormatBegin As String = ""
                                Dim strFormatEnd As String = ""

                                ' Pictures without a decoded image are fetched by ID from
                                ' PicsAndRecs. A failed download appends to eMsg and skips that
                                ' picture rather than aborting the document.
                                If Picture.Image Is Nothing Then
                                    If DT.DownloadObject(Picture.Bin, "PicsAndRecs", "PicRecID", "PicRecBLOB", iNull(Picture.ID), eMsg2) Then
                                        Dim memStream2 As MemoryStream
                                        memStream2 = New MemoryStream

                                        memStream2.Write(Picture.Bin, 0, Picture.Bin.Length)
                                        Picture.Image = Image.FromStream(memStream2)

                                        memStream2.Close()
                                        memStream2.Dispose()
                                        memStream2 = Nothing

                                        GCwrap.Collect()
                                    Else
                                        If eMsg = "" Then eMsg = eMsg2 Else eMsg &= "|" & eMsg2
                                        eMsg2 = ""
                                        Continue For
                                    End If
                                End If

                                ' The 200 by 200 default applies only when both limits are zero.
                                ' It is written onto fc, so later pictures for the same code see
                                ' it too.
                                If fc.MaxHeight = 0 And fc.MaxWidth = 0 Then
                                    fc.MaxHeight = 200
                                    fc.MaxWidth = 200
                                End If

                                ' The longer side is fitted to its limit and the other is scaled
                                ' to keep the aspect ratio. For example, 800x600 with a max width
                                ' of 200 gives 200x150, and 300x600 with a max height of 200 gives
                                ' 100x200. The Double result is rounded when it is assigned to the
                                ' Integer.
                                If (Picture.Image.Width > Picture.Image.Height) Then
                                    picWidth = fc.MaxWidth
                                    picHeight = (Picture.Image.Height / Picture.Image.Width) * picWidth
                                Else
                                    picHeight = fc.MaxHeight
                                    picWidth = (Picture.Image.Width / Picture.Image.Height) * picHeight
                                End If
                                Dim isOnlyPicture As Boolean = bList.Count > 1 And bList.IndexOf(Picture) = 0

                                ' A captioned picture goes into a nested table cell, with the
                                ' caption in a second nested row in \fs12 (half-points). Outside a
                                ' table, an outer single-cell row is opened here and closed at the
                                ' end of strFormatEnd.
                                If Picture.Caption <> "" Then
                                    ' Pixel sizes are multiplied by 15 to give twips (1440 per
                                    ' inch at 96 pixels per inch), so 200 px becomes 3000 twips
                                    ' for \picw, \picwgoal and \cellx.
                                    strFormatBegin = "{" & IIf(
                                      Not IsInsideTable,
                                      "\trowd\trql\cellx" & picWidth * 15 & "\intbl\itap1",
                                       ""
                                      ) & "\intbl\itap2{\pict\picscalex100\picscaley100\picw" & picWidth * 15 & "\pich" & picHeight * 15 & "\picwgoal" & picWidth * 15 & "\pichgoal" & picHeight * 15 & "\jpegblip"
                                    strFormatEnd = "}{\nestcell{\nonesttables\par}\pard}{\*\nesttableprops \trowd\trqc\cellx" & picWidth * 15 & "\nestrow}" &
                                           "\intbl\itap2\qc" &
                                           "{\fs12{" & RtfText(Picture.Caption) & "}}" &
                                                "{\nestcell{\nonesttables\par}\pard}{\*\nesttableprops \trowd\trqc\cellx" & picWidth * 15 & "\nestrow}" &
                                               IIf(
                                                    Not IsInsideTable,
                                                    "\intbl\itap1\cell\row\pard\itap0",
                                                    ""
                                                ) &
                                                "}"
                                Else
                                    ' An uncaptioned picture is just a \pict group declared as
                                    ' JPEG data, followed by a space.
                                    strFormatBegin = "{\pict\picscalex100\picscaley100\picw" & picWidth * 15 & "\pich" & picHeight * 15 & "\picwgoal" & picWidth * 15 & "\pichgoal" & picHeight * 15 & "\jpegblip"
                                    strFormatEnd = "} "
                                End If

                                'if a picture has a large resolution
                                'the System.OutOfMemoryException is thrown during dispose.
                                Picture.Image.Dispose()
                                ' The Image object is released as soon as its dimensions are
                                ' known; only Bin is needed from here on.
                                Picture.Image = Nothing
                                GCwrap.Collect()

                                'Tunrn the binary into a hex string convertible to rtf
                                For l As Integer = 0 To Picture.Bin.Length - 1
                                    ' Writes two lowercase hex digits per byte (e.g. 10 becomes
                                    ' "0a"), starting a new line every 64 bytes, which is 128 hex
                                    ' characters per line.
                                    If l Mod 64 = 0 Then
                                        sbText.Append(Environment.NewLine)
                                    End If
                                    sbText.AppendFormat("{0:x2}", Picture.Bin(l))
                                Next
                                'Dispose of pictures buffer.
                                Picture.Bin = Nothing
                                'Dispose of unneeded objects

                                Picture.Bin = Nothing

                                GCwrap.Collect()

                                newText = sbText.ToString
                                ' text accumulates the groups of all pictures processed so far for
                                ' this field code.
                                text = text & strFormatBegin & newText.ToString & strFormatEnd
                            Next

                            ' Disposal errors are logged and swallowed so that the field code is
                            ' still replaced below.
                            Try
                                If bList IsNot Nothing Then
                                    For Each p As Picture In bList
                                        p.Dispose()
                                    Next
                                    bList = Nothing
                                End If
                            Catch ex As Exception
                                Dim pe As New ErrorReporting.PrintErrors
                                pe.LogPrintError(AlmeVo.Enums.ObjectTypes.Escrow_Document_Template, TemplateID, ErrorReporting.Enums.PrintingErrors.RetrieveTemplateError, ex.ToString, ex.StackTrace, gUsr.RefID, DT)
                            End Try

                            GCwrap.Collect()

                            ' The search key is the code with the hidden ID inserted before its
                            ' final "]", e.g. "[Pictures]" with ID 7 becomes "[Pictures\v
                            ' fc:7\v0]".
                            doc = doc.Replace(fc.Code.Insert(fc.Code.Length - 1, "\v fc:" & CStr(fc.ID) & "\v0"), text)
                        End If
                    Else

                        ' For text codes, SetDateModifierAndField fills strippedFieldCode and
                        ' modifier from sfn. The replacement key later gets the same hidden "\v
                        ' fc:ID\v0" suffix, but only when fc.ID is non-zero.
                        Dim modifier As AlmeVo.Enums.DateModifiers = 0
                        Dim strippedFieldCode As String = sfn
                        SetDateModifierAndField(sfn, strippedFieldCode, modifier)
                        ' These named codes take their values from the arguments or from several
                        ' row columns. If a column with the stripped name also exists, the block
                        ' below overwrites the value.
                        Select Case sfn.ToLower
                            Case "closingdate"
                                newText = ClosingDate
                            Case "preparer"
                                newText = Preparer
                            Case "regularassmts"
                                newText = GetRegularAssmts(sNull(DR("RegAssmtName")), sNull(DR("RegAssmtAmount")), sNull(DR("RegAssmtFreq")))
                            Case "violations"
                                newText = GetViolations(sNull(DR("ViolationDate")), sNull(DR("ViolationNumber")), sNull(DR("ViolationCategory")), sNull(DR("ViolationItem")))
                            Case "insurance"
                                newText = GetInsurance(sNull(DR("InsCompanyName")), sNull(DR("InsContact")), sNull(DR("InsContactPhone")), sNull(DR("InsType")))
                        End Select
                        ' Column codes are formatted according to the modifier. With no modifier,
                        ' "wcdiff" gets a computed statement and every other code passes through
                        ' HandleSpecialFieldCodes. Dates go through dNull and then CDate.
                        If DR.Table.Columns.Contains(strippedFieldCode) Then
                            Select Case modifier
                                Case AlmeVo.Enums.DateModifiers.NoneSpecified
                                    Select Case sfn.ToLower
                                        Case "wcdiff"
                                            newText = GetWCDiffStatement(decNull(DR("WCDiff")), decNull(DR("WCRequired")), decNull(DR("WCBalance")))
                                        Case Else
                                            newText = HandleSpecialFieldCodes(sfn, sNull(DR(strippedFieldCode)))
                                    End Select
                                Case AlmeVo.Enums.DateModifiers.ShortDate
                                    newText = CDate(dNull(DR(strippedFieldCode))).ToShortDateString
                                Case AlmeVo.Enums.DateModifiers.LongDate
                                    newText = CDate(dNull(DR(strippedFieldCode))).ToLongDateString
                                Case AlmeVo.Enums.DateModifiers.ShortDateAndTime
                                ' we don't want to display the date for now
                                Case AlmeVo.Enums.DateModifiers.ShortTime
                                    newText = CDate(dNull(DR(strippedFieldCode))).ToShortTimeString
                            End Select
                        End If

                        'Make sure that we process this field code only
                        'if the field code has an ID, that is it is not
                        'one of the 'language' field codes which do not
                        'have an ID.
                        If fc.ID Then fldString = "[" & sfn & "\v fc:" & CStr(fc.ID) & "\v0]"

                        'Replace the field code with the appropriately
                        'parameterized text.
                        doc = doc.Replace(fldString, CleanedAndParameterizedFieldCodeData(newText, fc))
                    End If
                Next

                ' Needed so first line does not get cut off.
                doc = "{\rtf1\v{0|24|1|1|0}" & doc.Remove(0, 6)

                ' Receives the complete RTF after the prefix has replaced its first six
                ' characters. The queued PrintDocument refers to that file only by its path.
                Dim ft As New TempFileHandler()
                Dim pDocument As PrintDocument
                Try
                    ft.TryCreateFile(doc)

                    pDocument = New PrintDocument
                    pDocument.FilePathRTF = ft.FullPath

                    ' Only documents whose temp file was created and assigned are added. When
                    ' creation fails, control jumps to the handler and nothing is queued.
                    mDocuments.Add(pDocument)

                Catch ex As Exception
                    Dim pe As New ErrorReporting.PrintErrors
                    pe.LogPrintError(AlmeVo.Enums.ObjectTypes.Escrow_Document_Template, TemplateID, ErrorReporting.Enums.PrintingErrors.RetrieveTemplateError, "Path: " & ft.FullPath & " Error: " & vbCrLf & ex.ToString, ex.StackTrace, gUsr.RefID, DT)
                    MsgBox("Path:  " & ft.FullPath & vbCrLf & vbCrLf & "Error:  " & ex.Message)
                End Try

            End If

            ' Reached after a successful queue and also after a logged file failure, so True does
            ' not by itself mean a document was added.
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            ' Rethrows after recording the fault, so callers see the original exception and the
            ' timing is still logged in Finally.
            Throw
        Finally
            swTotal.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), swTotal.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function

#End Region

End Class
