' Turns one maintenance print job into a queued vendor document. It reads the job's first
' print-info row and loads its RTF template, then replaces each template field code with data from
' that row. Image codes become embedded hex picture groups. Text codes become values, formatted as
' dates where the code asks for it. The finished RTF is written to a temp file, and a
' PrintDocument pointing at that file is appended to the shared mDocuments list. Failures are
' logged through PrintErrors and reported back through eMsg, with messages joined by "|".
Imports Common_Objects
Imports System.Collections.Generic
Imports System.IO
Imports System.ComponentModel
Imports Reports
Imports ErrorReporting
Imports System.Drawing.Text
Imports SharedObjects
Imports CaliberData.Helpers
Imports AlmeVo
Imports AlmeVo.Enums
Imports CommonClasses
Imports LoggingService


Partial Public Class PrintEngine

#Region "Form Variables"
#End Region


#Region " Public "

    ''' <summary>
    ''' Returns True once print info and a non-empty RTF template are both loaded. That holds even
    ''' when DeliveryMethod is 0 and no document is queued, and even when writing the temp file
    ''' fails, since that failure is only logged. Returns False on missing data, a template failure,
    ''' cancellation or an unexpected exception.
    ''' </summary>
    Private Function GenerateMaintenanceDocuments(ByVal pj As PrintLetterJobItem, ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Print Engine", False)
        ' The Finally block at the end logs this stopwatch's elapsed time on every exit path,
        ' including each early Return.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' This inner handler catches every exception and returns False, so the outer handler
            ' only sees exceptions raised while this handler is logging.
            Try
                '**********************************
                'generate pdf documents
                '**********************************

                Dim dsPrintInfo As New DataSet
                Dim drV As DataRow = Nothing
                ' The template is loaded before the query runs and may be Nothing; that case is
                ' treated as a load failure below.
                Dim template As Template = LoadTemplate(pj.TemplateID)
                Dim bTemplatePrintInfoOK As Boolean = False
                Dim bTemplateLoadedOK As Boolean = False
                Dim str As String = ""
                Dim cmdPrintInfo As String = ""

                Try
                    ' The job ID is concatenated directly into the EXEC text for the stored
                    ' procedure.
                    cmdPrintInfo = "EXEC GetMaintenancePrintInfo " & xNullFunctions.iNull(pj.ID, 1, True)
                    ' On failure SelectFill leaves its error text in str, which is logged and
                    ' appended to eMsg below.
                    If DT.SelectFill(cmdPrintInfo, "PrintInfo", dsPrintInfo, str) Then

                        If dsPrintInfo.Tables("PrintInfo") IsNot Nothing AndAlso dsPrintInfo.Tables("PrintInfo").Rows.Count > 0 Then
                            ' Only the first returned row is used. drV later supplies
                            ' DeliveryMethod, the picture columns, field values and vendor
                            ' details.
                            drV = dsPrintInfo.Tables("PrintInfo").Rows(0)
                            Dim VendorID As Integer = xNullFunctions.iNull(drV("VendorID"), 0, True)
                            pj.AccountNumber = xNullFunctions.sNull(drV("VendorCode"), 0, True)
                            bTemplatePrintInfoOK = True
                        End If
                    Else
                        ' Messages accumulate instead of overwriting, so an eMsg of "A" plus a str
                        ' of "B" becomes "A|B".
                        If str <> "" Then
                            DirectCast(New PrintErrors, PrintErrors).LogPrintError(ObjectTypes.PrintTemplates, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.NoDataFied, str, "", gUsr.RefID, DT)
                            If eMsg = "" Then
                                eMsg = str
                            Else
                                eMsg = eMsg & "|" & str
                            End If
                        End If
                    End If
                Catch ex As Exception
                    DirectCast(New PrintErrors, PrintErrors).LogPrintError(ObjectTypes.PrintTemplates, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.NoDataFied, ex.ToString, ex.StackTrace, gUsr.RefID, DT)
                    If eMsg = "" Then
                        eMsg = ex.Message
                    Else
                        eMsg = eMsg & "|" & ex.Message
                    End If
                End Try

                'if we didn't get any data...
                If Not bTemplatePrintInfoOK Then

                    ' The generic message is used only when no more specific error was already
                    ' recorded.
                    If eMsg = "" Then
                        eMsg = "The query (" & cmdPrintInfo & ") failed to produce any data."
                    End If

                    Return False
                End If

                '-------------- Load rtf document
                str = ""

                If template IsNot Nothing Then
                    ' LoadRTFDocument writes its own errors into eMsg. A load that reports success
                    ' still counts only if the RTF is non-empty and IsRTF is set.
                    If template.LoadRTFDocument(eMsg) Then
                        If template.RTF <> "" And template.IsRTF Then
                            bTemplateLoadedOK = True
                        End If
                    Else
                        DirectCast(New PrintErrors, PrintErrors).LogPrintError(ObjectTypes.PrintTemplates, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.NoDataFied, eMsg, "", gUsr.RefID, DT)
                    End If
                End If

                ' A TemplateID of 0 skips this branch, yet the method still returns False at the
                ' Else below, with no template message. Note that eMsg is overwritten here, not
                ' appended.
                If bTemplateLoadedOK = False AndAlso pj.TemplateID <> 0 Then
                    eMsg = "The template (id=" & CStr(pj.TemplateID) & ") failed to load properly."
                    DirectCast(New PrintErrors, PrintErrors).LogPrintError(ObjectTypes.PrintTemplates, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.NoDataFied, "The template (id=" & CStr(pj.TemplateID) & ") failed to load properly.", "", gUsr.RefID, DT)
                    Return False
                End If


                '------------- Load rtf info 
                If bTemplatePrintInfoOK And bTemplateLoadedOK Then

                    Dim iLooper As Integer = 0

                    ' Cancellation is checked once, before any substitution starts.
                    If bCancelled Then Return False

                    ' A DeliveryMethod of 0 queues no document but still falls through to Return
                    ' True.
                    If xNullFunctions.iNull(drV("DeliveryMethod"), 0, True) <> 0 Then

                        '****** load the rtf
                        Dim sRTF As String = template.RTF.Replace("\v0 ]", "\v0]")
                        iLooper = iLooper + 1

                        'Loop thru each of the field codes on the template
                        For Each tfc As TemplateFieldCode In template.FieldCodes
                            Dim tempFieldCode As String = tfc.Code
                            ' All brackets are stripped, so "[VendorName]" becomes "VendorName",
                            ' which is then used as a column name in drV.
                            Dim fieldCodeNoBrackets As String = tempFieldCode.Replace("[", "").Replace("]", "")
                            Dim replaceString As String = ""

                            If tfc.IsImage Then
                                'if we are just dealing with a pic or the pic filed exists
                                If drV.Table.Columns.Contains(fieldCodeNoBrackets) Or fieldCodeNoBrackets.ToLower = "pictures" Then
                                    Dim allPicDetails As String = ""
                                    ' The result decides whether a captioned picture must open its
                                    ' own outer table row or can nest inside the existing table.
                                    Dim isFieldCodeInsideATable As Boolean = Me.IsFieldCodeInsideATable(sRTF, tfc)
                                    Dim pictureList As New List(Of Picture)

                                    If fieldCodeNoBrackets.ToLower = "pictures" Then
                                        ' The list comes from GetPictureList for this job and may
                                        ' be Nothing, which the check below turns into an empty
                                        ' list.
                                        pictureList = GetPictureList(ObjectTypes.PrintTemplates, tfc, pj.ID)
                                    Else
                                        If Not IsDBNull(drV(fieldCodeNoBrackets)) Then
                                            Dim lgpic As New Picture
                                            Dim picStreamL As New MemoryStream

                                            ' The column is expected to hold a byte array; DBNull
                                            ' values add no picture.
                                            lgpic.Bin = CType(drV(fieldCodeNoBrackets), Byte())

                                            If fieldCodeNoBrackets.ToLower = "platimage" Then
                                                ' For "platimage" the stored bytes are replaced by
                                                ' GetPlatImage's result, built from the row's LocX,
                                                ' LocY, RefID and RefType.
                                                lgpic.Bin = GetPlatImage(ObjectTypes.PrintTemplates, lgpic.Bin, xNullFunctions.iNull(drV("LocX"), 0, True), xNullFunctions.iNull(drV("LocY"), 0, True), xNullFunctions.iNull(drV("RefID"), 0, True), CType(xNullFunctions.iNull(drV("RefType"), 0, True), ObjectTypes))
                                            End If

                                            picStreamL.Write(lgpic.Bin, 0, lgpic.Bin.Length)
                                            ' The bytes are decoded into an Image only to read its
                                            ' pixel size for scaling below.
                                            lgpic.Image = Drawing.Image.FromStream(picStreamL)

                                            pictureList.Add(lgpic)

                                            picStreamL.Dispose()
                                            picStreamL = Nothing

                                            GCwrap.Collect()
                                        End If
                                    End If

                                    If pictureList Is Nothing Then
                                        pictureList = New List(Of Picture)
                                    End If

                                    For Each pic As Picture In pictureList
                                        Dim sb As New System.Text.StringBuilder
                                        Dim pictureDetails As String
                                        Dim picEndDetails As String
                                        Dim width As Integer
                                        Dim height As Integer


                                        ' Pictures that arrive without an Image are downloaded
                                        ' from PicsAndRecs by ID into pic.Bin. If the download
                                        ' fails it is logged, and the picture is skipped by the
                                        ' Image check below.
                                        If pic.Image Is Nothing Then
                                            ' LOAD the picture bin
                                            If DT.DownloadObject(pic.Bin, "PicsAndRecs", "PicRecID", "PicRecBLOB", xNullFunctions.iNull(pic.ID, 0, True), str) Then
                                                Dim piclongStream As New MemoryStream
                                                piclongStream.Write(pic.Bin, 0, pic.Bin.Length)

                                                pic.Image = Drawing.Image.FromStream(piclongStream)

                                                piclongStream.Close()
                                                piclongStream.Dispose()
                                                piclongStream = Nothing

                                                GCwrap.Collect()
                                            Else
                                                DirectCast(New ErrorReporting.PrintErrors, ErrorReporting.PrintErrors).LogPrintError(ObjectTypes.PrintTemplates, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.NoDataFied, "Missing Picture in Database PicID: " & CStr(pic.ID), str, gUsr.RefID, DT)
                                            End If
                                        End If

                                        ' Defaults apply only when both limits are zero, and they
                                        ' are written into tfc, so they stick for later pictures
                                        ' of the same code. If only one limit is zero, that zero
                                        ' is used as-is.
                                        If tfc.MaxHeight = 0 And tfc.MaxWidth = 0 Then
                                            tfc.MaxHeight = 200
                                            tfc.MaxWidth = 200
                                        End If
                                        If pic.Image Is Nothing = False Then
                                            ' The longer side is set to its limit and the other
                                            ' keeps the aspect ratio. An 800x400 image with
                                            ' MaxWidth 200 gives 200x100; a 300x600 image with
                                            ' MaxHeight 200 gives 100x200.
                                            If pic.Image.Width > pic.Image.Height Then
                                                width = tfc.MaxWidth
                                                height = CInt(pic.Image.Height / pic.Image.Width * width)
                                            Else
                                                height = tfc.MaxHeight
                                                width = CInt(pic.Image.Width / pic.Image.Height * height)
                                            End If
                                            If pic.Caption <> "" Then
                                                ' Sizes are converted from pixels to twips by
                                                ' multiplying by 15, so a 200-pixel width becomes
                                                ' 3000. A captioned picture is wrapped in a nested
                                                ' table: one cell holds the picture and the next
                                                ' holds the caption in small type.
                                                pictureDetails = "{" & IIf(isFieldCodeInsideATable = False, "\trowd\trql\cellx" & CStr(width * 15) & "\intbl\itap1", "") & "\intbl\itap2{\pict\picscalex100\picscaley100\picw" & width * 15 & "\pich" & height * 15 & "\picwgoal" & width * 15 & "\pichgoal" & height * 15 & "\jpegblip"
                                                picEndDetails = "}{\nestcell{\nonesttables\par}\pard}{\*\nesttableprops \trowd\trqc\cellx" & CStr(width * 15) & "\nestrow}\intbl\itap2\qc{\fs12{" & RtfText(pic.Caption) & "}}" & "{\nestcell{\nonesttables\par}\pard}{\*\nesttableprops \trowd\trqc\cellx" & CStr(width * 15) & "\nestrow}" & IIf(isFieldCodeInsideATable = False, "\intbl\itap1\cell\row\pard\itap0", "") & "}"
                                            Else
                                                ' An uncaptioned picture is a bare \pict group at
                                                ' the same twip sizes, tagged as JPEG data.
                                                pictureDetails = "{\pict\picscalex100\picscaley100\picw" & CStr(width * 15) & "\pich" & CStr(height * 15) & "\picwgoal" & CStr(width * 15) & "\pichgoal" & CStr(height * 15) & "\jpegblip"
                                                picEndDetails = "}"
                                            End If

                                            ' Once the dimensions are known only Bin is needed, so
                                            ' the decoded image is released before the hex dump.
                                            pic.Image.Dispose()
                                            pic.Image = Nothing

                                            GCwrap.Collect()

                                            ' Each byte becomes two lowercase hex digits, so bytes
                                            ' FF D8 become "ffd8". A newline goes before every
                                            ' 64th byte, starting at the first, which gives lines
                                            ' of 128 characters.
                                            For i As Integer = 0 To pic.Bin.Length - 1
                                                If i Mod 64 = 0 Then
                                                    sb.Append(Environment.NewLine)
                                                End If

                                                sb.AppendFormat("{0:x2}", pic.Bin(i))

                                            Next
                                            pic.Bin = Nothing
                                            pic.Bin = Nothing

                                            GCwrap.Collect()

                                            replaceString = sb.ToString
                                            ' Several pictures for one code are concatenated in
                                            ' list order into a single replacement.
                                            allPicDetails &= pictureDetails & replaceString.ToString & picEndDetails
                                        End If
                                    Next

                                    ' A failure while disposing the pictures is logged but does
                                    ' not stop the document.
                                    Try
                                        If pictureList IsNot Nothing Then
                                            For Each pic As Picture In pictureList
                                                pic.Dispose()
                                            Next

                                            pictureList = Nothing
                                        End If
                                    Catch ex As Exception
                                        DirectCast(New PrintErrors, PrintErrors).LogPrintError(ObjectTypes.PrintTemplates, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.NoDataFied, ex.ToString, ex.StackTrace, gUsr.RefID, DT)
                                    End Try

                                    GCwrap.Collect()

                                    ' The search text is the template code with a hidden marker
                                    ' inserted before its closing bracket. "[Photo]" with ID 12
                                    ' becomes "[Photo\v fc:12\v0]", and every occurrence is
                                    ' replaced.
                                    sRTF = sRTF.Replace(tfc.Code.Insert(tfc.Code.Length - 1, "\v fc:" & CStr(tfc.ID) & "\v0"), allPicDetails)
                                End If
                            Else

                                Dim mDateModifier As AlmeVo.Enums.DateModifiers = AlmeVo.Enums.DateModifiers.NoModifyDate
                                'typfunc checks to see if the date was set to just get the time, just the date or the day of the week
                                Dim modifiedFieldname As String = fieldCodeNoBrackets

                                ' After this call, modifiedFieldname is used as the column to read
                                ' and mDateModifier picks the formatting case below.
                                SetDateModifierAndField(fieldCodeNoBrackets, modifiedFieldname, mDateModifier)


                                ' If the column is missing, replaceString stays empty and the code
                                ' is replaced with the cleaned empty value.
                                If drV.Table.Columns.Contains(modifiedFieldname) Then
                                    Dim dtDateTime As DateTime
                                    Select Case mDateModifier
                                        Case AlmeVo.Enums.DateModifiers.NoModifyDate
                                            ' The original code name, not the modified column
                                            ' name, is passed so special codes can be recognised.
                                            replaceString = HandleSpecialFieldCodes(fieldCodeNoBrackets, xNullFunctions.sNull(drV(modifiedFieldname), 0, True))
                                        Case AlmeVo.Enums.DateModifiers.Date_Short
                                            dtDateTime = xNullFunctions.dNull(drV(modifiedFieldname), 0, True)
                                            replaceString = dtDateTime.ToShortDateString
                                            ' Dates at or before the value dNull returns for
                                            ' Nothing are blanked, so missing dates print as
                                            ' nothing.
                                            If CDate(replaceString) <= CDate(xNullFunctions.dNull(Nothing, 0, True)) Then
                                                replaceString = ""
                                            End If
                                        Case AlmeVo.Enums.DateModifiers.Date_Long
                                            dtDateTime = xNullFunctions.dNull(drV(modifiedFieldname), 0, True)
                                            replaceString = dtDateTime.ToLongDateString
                                            ' Same blanking rule as the short date, applied by
                                            ' parsing the long-date string back into a date.
                                            If CDate(replaceString) <= CDate(xNullFunctions.dNull(Nothing, 0, True)) Then
                                                replaceString = ""
                                            End If
                                        Case AlmeVo.Enums.DateModifiers.Time_Short
                                            dtDateTime = xNullFunctions.dNull(drV(modifiedFieldname), 0, True)
                                            ' Times are not blanked, so a missing value still
                                            ' prints the default date's time.
                                            replaceString = dtDateTime.ToShortTimeString
                                    End Select
                                End If

                                'this is bad. if no fc was set on the template by the user, then dont try to replace anything
                                'catch id 0
                                If tfc.ID <> 0 Then
                                    ' With a nonzero ID the hidden-marker form is searched, for
                                    ' example "[DueDate\v fc:7\v0]". With ID 0 the code is
                                    ' searched exactly as stored.
                                    tempFieldCode = "[" & fieldCodeNoBrackets & "\v fc:" & CStr(tfc.ID) & "\v0]"
                                End If
                                ' Every occurrence is replaced by the value after
                                ' CleanedAndParameterizedFieldCodeData has processed it against
                                ' this field code.
                                sRTF = sRTF.Replace(tempFieldCode, CleanedAndParameterizedFieldCodeData(replaceString, tfc))
                            End If
                        Next

                        'build a emailcontact from a vendor to build the document
                        Dim _name As New Address
                        ' The mailing address comes from the Vendor columns, with InCareOf and
                        ' UnitNumber always left blank.
                        _name.Name = xNullFunctions.sNull(drV.Item("Vendor"), 0, True)
                        _name.InCareOf = ""
                        _name.UnitNumber = ""
                        _name.Address1 = xNullFunctions.sNull(drV.Item("VendorAddress1"), 0, True)
                        _name.Address2 = xNullFunctions.sNull(drV.Item("VendorAddress2"), 0, True)
                        _name.City = xNullFunctions.sNull(drV.Item("VendorCity"), 0, True)
                        _name.State = xNullFunctions.sNull(drV.Item("VendorState"), 0, True)
                        _name.Zip = xNullFunctions.sNull(drV.Item("VendorZip"), 0, True)
                        _name.Country = xNullFunctions.sNull(drV.Item("VendorCountry"), 0, True)

                        ' The contact uses the DT connection details and gUsr. It always gets one
                        ' email address from VendorEmail, even an empty one.
                        Dim ContactDetail As New Contact(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr))
                        ContactDetail.Address1 = xNullFunctions.sNull(drV("VendorAddress1"), 0, True)
                        ContactDetail.Address2 = xNullFunctions.sNull(drV("VendorAddress2"), 0, True)
                        ContactDetail.City = xNullFunctions.sNull(drV("VendorCity"), 0, True)
                        ContactDetail.Country = xNullFunctions.sNull(drV("VendorCountry"), 0, True)
                        ContactDetail.DisplayName = xNullFunctions.sNull(drV("Vendor"), 0, True)
                        ContactDetail.State = xNullFunctions.sNull(drV("VendorState"), 0, True)
                        ContactDetail.ZipCode = xNullFunctions.sNull(drV("VendorZip"), 0, True)
                        ContactDetail.ContactID = xNullFunctions.iNull(drV("VendorID"), 0, True)
                        ContactDetail.EmailAddresses.Add(New EmailAddress With {.Email = xNullFunctions.sNull(drV("VendorEmail"), 0, True)})

                        ' The temp file's path is given to PrintDocument now, and the RTF is
                        ' written to that path just below.
                        Dim fh As New TempFileHandler
                        Dim _pdf As New PrintDocument(ObjectTypes.Vendor, xNullFunctions.sNull(drV.Item("Vendor"), 0, True),
                                                      _name, xNullFunctions.iNull(drV.Item("VendorID"), 0, True),
                                                      CType(xNullFunctions.iNull(drV("DeliveryMethod"), 0, True), DeliveryMethods),
                                                      pj, fh.FullPath, ContactDetail, False)
                        ' The work order number is wrapped in brackets, so 5531 becomes "[5531]".
                        _pdf.ReferenceNumber = "[" & xNullFunctions.sNull(drV("WorkOrderNumber"), 0, True) & "]"
                        Try
                            fh.TryCreateFile(sRTF)
                            ' The document is queued only after the temp file was created without
                            ' an exception.
                            mDocuments.Add(_pdf)
                        Catch ex As Exception
                            ' Besides logging, the failure is shown to the user in a message box
                            ' with the path and error.
                            MsgBox("Path:  " & fh.FullPath & vbCrLf & vbCrLf & "Error:  " & ex.Message)
                            DirectCast(New PrintErrors, PrintErrors).LogPrintError(ObjectTypes.PrintTemplates, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.NoDataFied, "Path: " & fh.FullPath & " " & vbCrLf & ex.ToString, ex.StackTrace, gUsr.RefID, DT)
                        End Try
                    End If
                    Return True
                Else
                    Return False
                End If


            Catch ex As Exception
                ' Here eMsg is replaced by the full exception text, discarding any earlier
                ' accumulated messages.
                DirectCast(New PrintErrors, PrintErrors).LogPrintError(ObjectTypes.PrintTemplates, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.NoDataFied, ex.ToString, ex.StackTrace, gUsr.RefID, DT)
                eMsg = ex.ToString
                Return False
            End Try
        Catch ex As Exception
            ' The fault is recorded, then rethrown with its original stack.
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Print Engine")
        End Try

    End Function


#End Region

End Class
