' Builds one cover-sheet print document for a letter job by merging client data into an RTF
' template. It reads a single data row from the GetCoverSheetPrintInfo stored procedure and loads
' the job's template. It then replaces each field code in the RTF: image codes become embedded hex
' picture groups, and text codes become formatted values. The merged RTF is written to a temporary
' file, and a PrintDocument pointing at that file is appended to the shared mDocuments list.
' Failures are logged through PrintErrors and collected in the ByRef eMsg, with separate messages
' joined by "|".
#Region " Imports "

Imports System.IO
Imports System.Drawing.Printing
Imports CommonObjects
Imports SharedObjects
Imports AlmeVo.xNullFunctions

#End Region

Partial Public Class PrintEngine

#Region " Variables "

#End Region

#Region " Sub Functions "

#Region " Cover Sheet "

    ''' <summary>
    ''' Returns True only after both the data row and the template load and the temp file and
    ''' PrintDocument are created. The inner Catch turns unexpected errors into False and replaces
    ''' eMsg with the full exception text. The outer Catch only records the fault and rethrows.
    ''' </summary>
    Public Function GenerateCoverSheet(pJ As Common_Objects.PrintLetterJobItem, ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Print Engine", False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                Dim DS As New DataSet
                Dim DR As DataRow = Nothing
                ' The template is loaded before any data is read; a Nothing result is handled
                ' later when vIsTemplate stays False.
                Dim vTemplate As Common_Objects.Template = LoadTemplate(pJ.TemplateID)


                Dim vIsData As Boolean = False
                Dim vIsTemplate As Boolean = False

                Dim SQL As String = ""
                Dim eSQL As String = ""

                CleanUpTempFolder(New ArrayList)

#Region " Load Data "

                Try
                    ' The client id is appended as text to the stored-procedure call.
                    eSQL = "EXEC [GetCoverSheetPrintInfo] " & CStr(iNull(pJ.ClientID))


                    If DT.SelectFill(eSQL, "Data", DS, eMsg) Then
                        If DS.Tables("Data") IsNot Nothing Then
                            If DS.Tables("Data").Rows.Count > 0 Then
                                ' Report dates from the job are added as extra columns so
                                ' templates can use them as field codes like any database column.
                                DS.Tables("Data").Columns.Add("ReportStartDate", GetType(Date))
                                DS.Tables("Data").Columns.Add("ReportEndDate", GetType(Date))
                                ' Only the first returned row feeds the merge; any further rows
                                ' are ignored.
                                DR = DS.Tables("Data").Rows(0)

                                DR("ReportStartDate") = pJ.StartDate.ToShortDateString()
                                DR("ReportEndDate") = pJ.EndDate.ToShortDateString()
                                vIsData = True
                            Else
                                '' Do Nothing
                            End If


                        End If
                    ElseIf eSQL <> "" Then
                        Dim pel As New ErrorReporting.PrintErrors
                        pel.LogPrintError(AlmeVo.Enums.ObjectTypes.POSTCARD, pJ.TemplateID, ErrorReporting.Enums.PrintingErrors.SQL_ERROR, eMsg, "", gUsr.RefID, DT)
                        ' When SelectFill returns no message, the failing SQL text becomes the
                        ' message; otherwise the SQL is appended after a "|".
                        If eMsg = "" Then
                            eMsg = eSQL
                        Else
                            eMsg &= "|" & eSQL
                        End If
                    End If
                Catch ex As Exception

                    ' A data-loading exception does not abort the method: vIsData stays False, so
                    ' the method later returns False with this message in eMsg.
                    Dim pel As New ErrorReporting.PrintErrors
                    pel.LogPrintError(AlmeVo.Enums.ObjectTypes.POSTCARD, pJ.TemplateID, ErrorReporting.Enums.PrintingErrors.SQL_ERROR, ex.ToString(), ex.StackTrace, gUsr.RefID, DT)
                    If eMsg = "" Then
                        eMsg = ex.Message
                    Else
                        eMsg &= "|" & ex.Message
                    End If
                End Try

#End Region

#Region " Load Template "
                If vTemplate IsNot Nothing Then

                    If vTemplate.LoadRTFDocument(eMsg) Then
                        ' The template counts as loaded only when its RTF text is non-blank and it
                        ' is flagged as RTF.
                        If vTemplate.RTF <> "" And Not String.IsNullOrWhiteSpace(vTemplate.RTF) And vTemplate.IsRTF = True Then
                            vIsTemplate = True
                        Else
                            '' Failed to load the template
                        End If
                    Else

                        Dim pel As New ErrorReporting.PrintErrors
                        pel.LogPrintError(AlmeVo.Enums.ObjectTypes.POSTCARD, pJ.TemplateID, ErrorReporting.Enums.PrintingErrors.SQL_ERROR, eMsg, "", gUsr.RefID, DT)
                    End If
                End If


                If vIsTemplate = False Then
                    ' A default message is set only if no earlier step has already filled eMsg.
                    If eMsg = "" Then eMsg = "The template (id=" & pJ.TemplateID & ") failed to load properly."
                    Return False
                End If

                ' If we were unsuccessful at getting data for this letter .. well .. just let the book mark deleting take care of removing these drops 
                If vIsData = True And vIsTemplate = True Then

                    ' Normalising "\v0 ]" to "\v0]" lets the field-code search strings built
                    ' below, which end in "\v0]", match the template text.
                    Dim delimitedData As String = vTemplate.RTF.Replace("\v0 ]", "\v0]")
                    For Each fC In vTemplate.FieldCodes
                        Dim fCcode As String = fC.Code
                        Dim fCCodeName As String = fCcode.Replace("[", "").Replace("]", "")
                        Dim wholeImage As String = ""
                        Dim wholeFieldCodefC As String = ""

                        If fC.IsImage Then

                            ' An image code is processed only if the row has a matching column or
                            ' the code is "pictures". For "pictures" nothing is loaded here, so
                            ' the pictures list is empty and the code is replaced with an empty
                            ' string.
                            If DR.Table.Columns.Contains(fCCodeName) Or fCCodeName.ToLower = "pictures" Then
                                Dim imageFields As String = ""
                                Dim iscontainedWithinATable As Boolean = IsFieldCodeInsideATable(delimitedData, fC)

                                Dim pictures As New List(Of Picture)
                                Dim iStream As IO.MemoryStream = Nothing
                                If fCCodeName.ToLower <> "pictures" AndAlso Not IsDBNull(DR(fCCodeName)) Then
                                    '' Load the Image
                                    Dim P As New Picture
                                    iStream = New IO.MemoryStream
                                    P.Bin = DR(fCCodeName)

                                    ' A "platimage" column is passed through GetPlatImage together
                                    ' with the row's LocX, LocY and UnitID before it is decoded.
                                    If fCCodeName.ToLower = "platimage" Then
                                        P.Bin = GetPlatImage(AlmeVo.Enums.ObjectTypes.OCCUPANCY, P.Bin, CInt(iNull(DR("LocX"))), CInt(iNull(DR("LocY"))), CInt(iNull(DR("UnitID"))), AlmeVo.Enums.ObjectTypes.PROJECT)
                                    End If


                                    iStream.Write(P.Bin, 0, P.Bin.Length)
                                    ' Image.FromStream needs the stream to stay open while the
                                    ' image is used, which is why the image is disposed inside the
                                    ' loop before the stream is disposed after it.
                                    P.Image = Image.FromStream(iStream)

                                    pictures.Add(P)
                                End If

                                For Each P In pictures
                                    Dim sb As New System.Text.StringBuilder 'fixed binary data
                                    Dim picturePrefix As String = ""
                                    Dim picturepostfix As String = ""
                                    Dim pictureWidth As Integer
                                    Dim pictureheight As Integer


                                    ' When a field code sets no size limit, a 200 by 200 box is
                                    ' used. This writes into the template's field code object
                                    ' itself.
                                    If fC.MaxHeight = 0 And fC.MaxWidth = 0 Then
                                        fC.MaxHeight = 200
                                        fC.MaxWidth = 200
                                    End If

                                    'This extra bit, figures out proper height and width.
                                    If P.Image.Width > P.Image.Height Then
                                        'wide image
                                        pictureWidth = fC.MaxWidth
                                        ' For example, a 400 x 300 image with MaxWidth 200 gets
                                        ' width 200 and height (300/400)*200 = 150. A 300 x 400
                                        ' image with MaxHeight 200 gets height 200 and width 150.
                                        pictureheight = (P.Image.Height / P.Image.Width) * pictureWidth

                                    Else
                                        'tall image.
                                        pictureheight = fC.MaxHeight
                                        pictureWidth = (P.Image.Width / P.Image.Height) * (pictureheight)
                                    End If

                                    Dim iscaption As Boolean = pictures.Count > 1 And pictures.IndexOf(P) = 0

                                    If P.Caption <> "" Then
                                        ' A captioned picture is placed in a nested table cell,
                                        ' and the caption goes in the row below it. If the field
                                        ' is not already inside a table, an outer one-cell row is
                                        ' opened here. Each size is multiplied by 15 to turn the
                                        ' pixel value into RTF twips.
                                        picturePrefix = "{" & IIf(Not iscontainedWithinATable, "\trowd\trql\cellx" & CStr(pictureWidth * 15) & "\intbl\itap1", "") & "\intbl\itap2{\pict\picscalex100\picscaley100\picw" & (pictureWidth * 15) & "\pich" & (pictureheight * 15) & "\picwgoal" & (pictureWidth * 15) & "\pichgoal" & (pictureheight * 15) & "\jpegblip"


                                        ' The suffix closes the picture, ends the nested picture
                                        ' row, and writes the caption in a small font. It then
                                        ' ends the caption row and, only if the prefix opened one,
                                        ' closes the outer row.
                                        picturepostfix = "}{\nestcell{\nonesttables\par}\pard}{\*\nesttableprops \trowd\trqc\cellx" & (pictureWidth * 15) & "\nestrow}\intbl\itap2\qc{\fs12{" & RtfText(P.Caption) & "}}" & "{\nestcell{\nonesttables\par}\pard}{\*\nesttableprops \trowd\trqc\cellx" & (pictureWidth * 15) & "\nestrow}" & IIf(Not iscontainedWithinATable, "\intbl\itap1\cell\row\pard\itap0", "") & "}"


                                    Else
                                        ' Without a caption, the picture is a bare pict group
                                        ' sized in twips, and the suffix closes the group.
                                        picturePrefix = "{\pict\picscalex100\picscaley100\picw" & (pictureWidth * 15) & "\pich" & (pictureheight * 15) & "\picwgoal" & (pictureWidth * 15) & "\pichgoal" & (pictureheight * 15) & "\jpegblip"
                                        picturepostfix = "} "

                                    End If


                                    'This bit here describes what char forms what hex values
                                    For idx As Integer = 0 To P.Bin.Length - 1
                                        ' Each byte becomes two hex digits, with a line break
                                        ' before every 64 bytes, so a 130-byte image produces
                                        ' three lines.
                                        If idx Mod 64 = 0 Then sb.Append(Environment.NewLine)
                                        sb.AppendFormat("{0:x2}", P.Bin(idx))
                                    Next

                                    wholeImage = sb.ToString

                                    ' Several pictures for the same code are joined one after
                                    ' another into the single replacement text.
                                    imageFields = imageFields & picturePrefix & wholeImage.ToString & picturepostfix
                                    P.Image.Dispose()


                                Next


                                If iStream IsNot Nothing Then iStream.Dispose()

                                ' The search text places the hidden id marker before the closing
                                ' bracket, so "[Logo]" with ID 7 is matched as "[Logo\v fc:7\v0]".
                                delimitedData = delimitedData.Replace(fC.Code.Insert(fC.Code.Length - 1, "\v fc:" & CStr(fC.ID) & "\v0"), imageFields)


                            End If
                        Else

                            Dim sTemplateField As String = fCCodeName
                            Dim modifier As AlmeVo.Enums.DateModifiers = AlmeVo.Enums.DateModifiers.None
                            Dim tDataFieldName = sTemplateField
                            ' The column read below is tDataFieldName and the format is chosen by
                            ' modifier, both as left by SetDateModifierAndField.
                            SetDateModifierAndField(sTemplateField, tDataFieldName, modifier)

                            ' If the row has no such column, wholeFieldCodefC stays empty and the
                            ' code is still replaced, with the cleaned empty value.
                            If DR.Table.Columns.Contains(tDataFieldName) Then

                                Select Case modifier


                                    Case AlmeVo.Enums.DateModifiers.None
                                        Select Case sTemplateField.ToLower()
                                            Case "wcdiff"
                                                ' The "wcdiff" code is built from three columns
                                                ' rather than from a single value.
                                                wholeFieldCodefC = GetWCDiffStatement(
                                                    decNull(DR("WCDiff")), decNull(DR("WCRequired")), decNull(DR("WCBalance")))

                                            Case Else
                                                wholeFieldCodefC = HandleSpecialFieldCodes(sTemplateField, sNull(DR(tDataFieldName)))

                                        End Select
                                    Case AlmeVo.Enums.DateModifiers.DateOnly
                                        ' Date values are formatted with the current culture's
                                        ' short, long or time patterns.
                                        Dim dtemp As Date = dNull(DR(tDataFieldName))
                                        wholeFieldCodefC = dtemp.ToShortDateString

                                    Case AlmeVo.Enums.DateModifiers.LongDate
                                        Dim dtemp As Date = dNull(DR(tDataFieldName))
                                        wholeFieldCodefC = dtemp.ToLongDateString

                                    Case AlmeVo.Enums.DateModifiers.TimeOnly
                                        Dim dtemp As Date = dNull(DR(tDataFieldName))
                                        wholeFieldCodefC = dtemp.ToShortTimeString


                                    Case Else


                                End Select

                            End If
                            ' Field codes with an ID are matched in the same hidden-marker form
                            ' used for images; codes with ID 0 are matched as plain bracketed
                            ' text.
                            If fC.ID <> 0 Then
                                fCcode = "[" & fCCodeName & "\v fc:" & CStr(fC.ID) & "\v0]"
                            End If


                            delimitedData = delimitedData.Replace(fCcode, CleanedAndParameterizedFieldCodeData(wholeFieldCodefC, fC))
                        End If


                    Next


                    ' The first six characters, the "{\rtf1" header, are removed and written back
                    ' with a hidden-text group placed right after it.
                    delimitedData = "{\rtf1\v{0|24|1|1|0}" & delimitedData.Remove(0, 6)

                    Dim td As New TempFileHandler()

                    Try
                        ' The PrintDocument refers to the merged RTF only through this temp file's
                        ' path, so the file must exist before the document is created.
                        td.TryCreateFile(delimitedData)
                        Dim pd As New PrintDocument(AlmeVo.Enums.ObjectTypes.POSTCARD, "Cover Sheet", Nothing, 0, AlmeVo.Enums.DeliveryMethods.None, pJ, td.FullPath, Nothing, False)

                        ' mDocuments is shared across the PrintEngine class; this method only
                        ' appends to it.
                        mDocuments.Add(pd)

                        Return True

                    Catch ex As Exception

                        Dim pel As New ErrorReporting.PrintErrors
                        pel.LogPrintError(AlmeVo.Enums.ObjectTypes.POSTCARD, pJ.TemplateID, ErrorReporting.Enums.PrintingErrors.SQL_ERROR, "Path: " & td.FullPath & " Error: " & vbNewLine & ex.ToString(), ex.StackTrace, gUsr.RefID, DT)
                        ' Besides logging, a file-creation failure is shown to the user in a
                        ' message box that includes the temp path.
                        MsgBox("Path:  " & td.FullPath & vbNewLine & vbNewLine & "Error:  " & ex.Message)
                        Return False

                    End Try
                Else
                    ' Reached when the data row was not loaded; eMsg keeps whatever the data step
                    ' recorded.
                    Return False
                End If

#End Region

            Catch ex As Exception
                Dim pel As New ErrorReporting.PrintErrors
                pel.LogPrintError(AlmeVo.Enums.ObjectTypes.POSTCARD, pJ.TemplateID, ErrorReporting.Enums.PrintingErrors.SQL_ERROR, ex.ToString(), ex.StackTrace, gUsr.RefID, DT)
                ' This replaces, rather than appends to, any messages gathered earlier.
                eMsg = ex.ToString
                Return False
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            ' The exception is rethrown unchanged after the fault is recorded.
            Throw
        Finally
            ' The elapsed time is logged on every exit, including the early Return statements.
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function

#End Region

#End Region

End Class
