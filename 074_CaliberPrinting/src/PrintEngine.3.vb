' Generates one RTF violation letter per qualifying recipient of a print job and queues each
' letter as a PrintDocument. The method first reads a single violation/unit-account row, then
' reads the recipient rows for that unit account, then loads the job's RTF template. Only after
' all three succeed does it fill the template's field codes for each recipient, write the result
' to a temporary file and add the document to mDocuments. Failures are logged through PrintErrors
' and appended to the ByRef erMsg, and the method also reads the class's bCancelled, DT, gUsr and
' RecipientFieldCodes.
#Region " Imports "
Imports System.IO
Imports Common_Objects
Imports CaliberData
Imports CommonClasses
Imports SharedObjects.Globals
Imports AlmeVo
#End Region

Partial Public Class PrintEngine

#Region " Fields "

#End Region

#Region "Document Generation Methods"

#Region " Generate Violation Letters "
    ''' <summary>
    ''' Returns False when any of the three inputs cannot be obtained, when bCancelled is seen, or
    ''' when an exception escapes the body. Returns True once the recipient loop finishes, even if
    ''' no letter was produced; in that case eAlertMsg is set instead of erMsg.
    ''' </summary>
    Private Function GenerateViolationDocuments(ByVal pj As Common_Objects.PrintLetterJobItem, ByRef erMsg As String, ByRef eAlertMsg As String) As Boolean
        ' Pairs with the Finally block below, which stops the stopwatch and logs the elapsed
        ' milliseconds under the same category on every exit path.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Shared.Print Engine", False)
        Dim stpwch As New Stopwatch
        stpwch.Start()
        ' The inner Try catches every exception from the body and returns False, so this outer
        ' Catch is reached only if that inner handler itself throws.
        Try
            Try
                Dim dsRecipients As New DataSet
                Dim dsPrintInfo As New DataSet
                Dim dtRecipients As DataTable = Nothing
                Dim drPrintInfo As DataRow = Nothing
                ' Loaded before the queries run; a Nothing result is not checked until the
                ' template step, so the queries still run.
                Dim pt As Common_Objects.Template = LoadTemplate(pj.TemplateID)
                Dim bHasViolationInfo As Boolean = False
                Dim bHasRecipients As Boolean = False
                Dim bHasTemplateRTF As Boolean = False
                Dim lUnitID As Integer = 0
                Dim sql As String = ""
                ' Only eAlertMsg is reset; erMsg keeps whatever the caller passed in, and every
                ' message below is appended to it.
                eAlertMsg = String.Empty

                'get unit account information for this letter and the unitid
                Try
                    ' Only the first returned row is used. It supplies the unit account ID for the
                    ' recipient query and sets pj.AccountNumber on the caller's job object as a
                    ' side effect.
                    sql = "EXEC GetViolationPrintInfo " & iNull(pj.ID, 1, True) & ", " & iNull(pj.ActionID, 1, True)
                    Dim qryErr As String = ""
                    ' When SelectFill fails with an empty qryErr, nothing is logged here, and the
                    ' default message further down records the SQL text instead.
                    If DT.SelectFill(sql, "PrintInfo", dsPrintInfo, qryErr) Then
                        If dsPrintInfo.Tables("PrintInfo") IsNot Nothing AndAlso dsPrintInfo.Tables("PrintInfo").Rows.Count > 0 Then
                            drPrintInfo = dsPrintInfo.Tables("PrintInfo").Rows(0)
                            lUnitID = iNull(drPrintInfo("UnitAccountID"), 0, True)
                            pj.AccountNumber = sNull(drPrintInfo("AccountNumber"), 0, True)
                            bHasViolationInfo = True
                        End If
                    Else
                        If qryErr <> "" Then
                            Call New ErrorReporting.PrintErrors().LogPrintError(Enums.ObjectTypes.Unit_Account, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.PrintingRuntimeError, qryErr, "", gUsr.RefID, DT)
                            ' Messages are joined with a pipe: an existing erMsg of "A" and a
                            ' qryErr of "B" give "A|B".
                            If erMsg = "" Then
                                erMsg = qryErr
                            Else
                                erMsg = erMsg & "|" & qryErr
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Call New ErrorReporting.PrintErrors().LogPrintError(Enums.ObjectTypes.Unit_Account, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.PrintingRuntimeError, ex.ToString(), ex.StackTrace, gUsr.RefID, DT)
                    If erMsg = "" Then
                        erMsg = ex.Message
                    Else
                        erMsg = erMsg & "|" & ex.Message
                    End If
                End Try
                ' Covers both a failed query and a query that returned no rows; the generic text
                ' is used only when no earlier message was recorded.
                If Not bHasViolationInfo Then
                    If erMsg = "" Then erMsg = "The query (" & sql & ") failed to produce any data."
                    Return False
                End If

                'get recipient information
                Try
                    ' Uses the unit account ID from the first query, which is 0 if that column was
                    ' null.
                    sql = "EXEC GetViolationLetterRecipients " & iNull(lUnitID, 1, True)
                    Dim qryErr As String = ""
                    If DT.SelectFill(sql, "RecipientInfo", dsRecipients, qryErr) Then
                        ' An existing table counts as success even with zero rows; the loop then
                        ' runs zero times and the method returns True with the alert message set.
                        If dsRecipients.Tables("RecipientInfo") IsNot Nothing Then
                            dtRecipients = dsRecipients.Tables("RecipientInfo")
                            bHasRecipients = True
                        End If
                    Else
                        If qryErr <> "" Then
                            Call New ErrorReporting.PrintErrors().LogPrintError(Enums.ObjectTypes.Unit_Account, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.PrintingRuntimeError, qryErr, "", gUsr.RefID, DT)
                            If erMsg = "" Then
                                erMsg = qryErr
                            Else
                                erMsg = erMsg & "|" & qryErr
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Call New ErrorReporting.PrintErrors().LogPrintError(Enums.ObjectTypes.Unit_Account, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.PrintingRuntimeError, ex.ToString(), ex.StackTrace, gUsr.RefID, DT)
                    If erMsg = "" Then
                        erMsg = ex.Message
                    Else
                        erMsg = erMsg & "|" & ex.Message
                    End If
                End Try
                If Not bHasRecipients Then
                    If erMsg = "" Then erMsg = "The query (" & sql & ") failed to produce any recipients."
                    Return False
                End If

                'Load the Template
                If pt IsNot Nothing Then
                    ' A successful load still fails the step unless the template reports itself as
                    ' RTF and its RTF text is non-empty.
                    If pt.LoadRTFDocument(erMsg) Then
                        If (pt.RTF <> "") And pt.IsRTF Then
                            bHasTemplateRTF = True
                        End If
                    Else
                        Call New ErrorReporting.PrintErrors().LogPrintError(Enums.ObjectTypes.Unit_Account, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.PrintingRuntimeError, "Failure loading template - t.LoadRTFDocument: " & vbCrLf & erMsg, "", gUsr.RefID, DT)
                    End If
                End If
                If Not bHasTemplateRTF Then
                    If erMsg = "" Then erMsg = "The template (id=" & pj.TemplateID & ") failed to load properly."
                    Return False
                End If

                'Process Each Recipient
                If bHasViolationInfo And bHasRecipients And bHasTemplateRTF Then
                    Dim lRecipientCount As Integer = 0
                    For Each drRecipientInfo As DataRow In dtRecipients.Rows

                        ' Checked once per recipient row; documents already added to mDocuments
                        ' for earlier recipients stay there when the method returns False.
                        If bCancelled Then Return False

                        ' Rows whose DeliveryMethod is null or 0 are skipped and not counted, so
                        ' they do not prevent the alert message below.
                        If iNull(drRecipientInfo("DeliveryMethod"), 0, True) <> 0 Then
                            lRecipientCount += 1
                            ' Each recipient gets a fresh copy of the template text, so
                            ' replacements for one recipient never affect the next. Doubling the
                            ' capacity leaves room for growth such as hex picture data.
                            Dim sb As New System.Text.StringBuilder(pt.RTF, pt.RTF.Length * 2)
                            ' Normalizes the hidden-text terminator so bookmark-style field codes,
                            ' which are built below ending in "\v0]", match the template text.
                            sb.Replace("\v0 ]", "\v0]")

                            For Each tfc As TemplateFieldCode In pt.FieldCodes

                                Dim fieldCode As String = tfc.Code
                                ' Strips the brackets to get the data column name, e.g.
                                ' "[Recipient]" becomes "Recipient".
                                Dim fieldName As String = fieldCode.Replace("[", "").Replace("]", "")
                                Dim fieldValue As String = ""

                                Try
                                    ' Recipient fields are tested first, so a code listed in
                                    ' RecipientFieldCodes is always filled as text from the
                                    ' recipient row even if it is also flagged as an image.
                                    If RecipientFieldCodes.Contains(tfc.Code) Then
                                        'this is a recipient specific field
                                        'Get the field's value
                                        fieldValue = HandleSpecialFieldCodes(fieldName, sNull(drRecipientInfo(fieldName), 0, True))

                                        'Replace the field with the bookmark
                                        '**************************************************
                                        If tfc.ID <> 0 Then fieldCode = "[" & fieldName & "\v fc:" & tfc.ID & "\v0]"
                                        '**************************************************
                                        sb.Replace(fieldCode, CleanedAndParameterizedFieldCodeData(fieldValue, tfc))
                                    ElseIf tfc.IsImage Then
                                        'Handle pictures
                                        If drPrintInfo.Table.Columns.Contains(fieldName) Or fieldName.ToLower = "pictures" Then
                                            ' Image codes are filled only when the print-info row
                                            ' has a matching column or the name is "pictures" in
                                            ' any case; otherwise the field code is left in the
                                            ' output unchanged.
                                            Try
                                                Dim bmp_PicturesPlaceHolder As String = ""
                                                ' Computed before the replacement. It decides
                                                ' whether a captioned picture must open and close
                                                ' its own outer table row or nest inside the
                                                ' existing table.
                                                Dim isFieldCodeInsideTable As Boolean = IsFieldCodeInsideATable(sb, tfc)
                                                Dim pictures As New List(Of Common_Objects.Picture)
                                                ' "pictures" gathers a list of pictures for the
                                                ' job's unit account; any other image field reads a
                                                ' single byte column from the print-info row.
                                                If fieldName.ToLower = "pictures" Then
                                                    pictures = GetPictureList(Enums.ObjectTypes.Unit_Account, tfc, pj.ID)
                                                Else
                                                    Dim pic As Common_Objects.Picture
                                                    ' A null image column leaves the list empty, so the
                                                    ' field code is replaced with an empty string.
                                                    If Not (IsDBNull(drPrintInfo(fieldName))) Then
                                                        pic = New Common_Objects.Picture
                                                        pic.Bin = CType(drPrintInfo(fieldName), Global.System.Byte())
                                                        ' Plat images are reprocessed by GetPlatImage using
                                                        ' the LocX, LocY and UnitID columns of the same
                                                        ' print-info row before decoding.
                                                        If fieldName.ToLower = "platimage" Then
                                                            pic.Bin = GetPlatImage(Enums.ObjectTypes.Unit_Account, pic.Bin, CType(iNull(drPrintInfo("LocX"), 0, True), Integer), CType(iNull(drPrintInfo("LocY"), 0, True), Integer), CType(iNull(drPrintInfo("UnitID"), 0, True), Integer), 3)
                                                        End If
                                                        ' The bytes are decoded only so the picture's width
                                                        ' and height are known for sizing below.
                                                        Dim objMemory As New MemoryStream
                                                        Try
                                                            objMemory.Write(pic.Bin, 0, pic.Bin.Length)
                                                            pic.Image = System.Drawing.Image.FromStream(objMemory)
                                                            pictures.Add(pic)
                                                        Finally
                                                            objMemory.Dispose()
                                                        End Try
                                                    End If
                                                End If
                                                ' Guards against GetPictureList returning Nothing so
                                                ' the loop and the later disposal loop can run.
                                                If pictures Is Nothing Then pictures = New List(Of Picture)
                                                For Each pic As Common_Objects.Picture In pictures
                                                    Dim picBinSB As New System.Text.StringBuilder
                                                    Dim openPicTag As String = ""
                                                    Dim closePicTag As String = ""

                                                    ' Pictures from the list that arrive without a
                                                    ' decoded image are fetched by ID from the
                                                    ' PicsAndRecs BLOB column. A failed download is
                                                    ' logged and the picture goes on without an image,
                                                    ' so the sizing step is skipped for it.
                                                    If pic.Image Is Nothing Then
                                                        If DT.DownloadObject(pic.Bin, "PicsAndRecs", "PicRecID", "PicRecBLOB", CInt(iNull(pic.ID, 0, True)), erMsg) Then
                                                            Dim objMemoryStream As New MemoryStream
                                                            Try
                                                                objMemoryStream.Write(pic.Bin, 0, pic.Bin.Length)
                                                                pic.Image = System.Drawing.Image.FromStream(objMemoryStream)
                                                            Finally
                                                                objMemoryStream.Dispose()
                                                            End Try
                                                        Else
                                                            Call New ErrorReporting.PrintErrors().LogPrintError(Enums.ObjectTypes.Unit_Account, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.PrintingRuntimeError, "Failure loading pictrue - DT.DownloadObject: " & vbCrLf & erMsg, "", gUsr.RefID, DT)
                                                        End If
                                                    End If

                                                    ' These dimensions are used below for both the RTF
                                                    ' size keywords and any table cell widths.
                                                    Dim maxHeight, maxWidth As Integer
                                                    ' The 200 by 200 default applies only when both
                                                    ' limits are 0. It is written back into the template
                                                    ' field code, so it persists for later pictures and
                                                    ' recipients. If only one limit is set, the other
                                                    ' stays 0, and an image whose orientation selects
                                                    ' that axis is sized 0 by 0.
                                                    If tfc.MaxHeight = 0 And tfc.MaxWidth = 0 Then
                                                        tfc.MaxHeight = 200
                                                        tfc.MaxWidth = 200
                                                    End If
                                                    If pic.Image IsNot Nothing Then
                                                        ' Fits the longer side to its limit and scales the
                                                        ' other side to keep the aspect ratio. An 800x600
                                                        ' image with a 200 limit gives width 200 and height
                                                        ' CInt(0.75*200)=150. A 600x800 image gives height
                                                        ' 200 and width 150, and a square image takes the
                                                        ' height branch.
                                                        If pic.Image.Width > pic.Image.Height Then
                                                            maxWidth = tfc.MaxWidth
                                                            maxHeight = CInt((pic.Image.Height / pic.Image.Width) * maxWidth)
                                                        Else
                                                            maxHeight = tfc.MaxHeight
                                                            maxWidth = CInt((pic.Image.Width / pic.Image.Height) * maxHeight)
                                                        End If
                                                    End If

                                                    If pic.Caption <> "" Then
                                                        ' With a caption, the picture and its caption sit in
                                                        ' two nested single-cell rows (\itap2) of the
                                                        ' picture's width. Outside a table, an outer
                                                        ' one-cell row (\itap1) is opened here and closed in
                                                        ' closePicTag. Sizes are multiplied by 15 (twips per
                                                        ' pixel at 96 DPI), so 200 becomes 3000.
                                                        openPicTag = "{" & IIf(isFieldCodeInsideTable = False, "\trowd\trql\cellx" & maxWidth * 15 & "\intbl\itap1", "") & "\intbl\itap2{\pict\picscalex100\picscaley100\picw" & maxWidth * 15 & "\pich" & maxHeight * 15 & "\picwgoal" & maxWidth * 15 & "\pichgoal" & maxHeight * 15 & "\jpegblip"
                                                        ' The caption is passed through RtfText and set at
                                                        ' \fs12, which is half-points, i.e. 6 point,
                                                        ' centered under the picture.
                                                        closePicTag = "}{\nestcell{\nonesttables\par}\pard}{\*\nesttableprops \trowd\trqc\cellx" & maxWidth * 15 & "\nestrow}\intbl\itap2\qc{\fs12{" & RtfText(pic.Caption) & "}}{\nestcell{\nonesttables\par}\pard}{\*\nesttableprops \trowd\trqc\cellx" & maxWidth * 15 & "\nestrow}" &
                                                            IIf(isFieldCodeInsideTable = False, "\intbl\itap1\cell\row\pard\itap0", "") & "}"
                                                    Else
                                                        ' Without a caption the picture is a bare \pict
                                                        ' group with the same size keywords and no table
                                                        ' markup.
                                                        openPicTag = "{\pict\picscalex100\picscaley100\picw" & maxWidth * 15 & "\pich" & maxHeight * 15 & "\picwgoal" & maxWidth * 15 & "\pichgoal" & maxHeight * 15 & "\jpegblip"
                                                        closePicTag = "} "
                                                    End If

                                                    ' Actually Converting the Picture, in Hexadecimal, to Be Used in RTF
                                                    If pic.Image IsNot Nothing Then
                                                        ' The decoded image is released here because only
                                                        ' the raw bytes are needed from this point on.
                                                        pic.Image.Dispose()
                                                        pic.Image = Nothing
                                                    End If
                                                    ' Writes every byte as two lowercase hex digits and
                                                    ' inserts a line break before each 64th byte. A
                                                    ' 130-byte picture therefore yields a leading
                                                    ' newline, two lines of 128 hex characters and one
                                                    ' of 4.
                                                    If pic.Bin IsNot Nothing Then
                                                        Dim len = pic.Bin.Length - 1
                                                        For idx As Integer = 0 To len
                                                            If (idx) Mod 64 = 0 Then
                                                                picBinSB.Append(Environment.NewLine)
                                                            End If
                                                            picBinSB.AppendFormat("{0:x2}", pic.Bin(idx))
                                                        Next
                                                        pic.Bin = Nothing
                                                    End If
                                                    pic.Bin = Nothing

                                                    ' All pictures for the field are concatenated, so a
                                                    ' "pictures" code expands to every picture in order
                                                    ' at one spot.
                                                    bmp_PicturesPlaceHolder = bmp_PicturesPlaceHolder & openPicTag &
                                                picBinSB.ToString() & closePicTag

                                                Next

                                                ' Disposal errors are logged but do not stop the
                                                ' placeholder replacement that follows.
                                                Try
                                                    If pictures IsNot Nothing Then
                                                        For Each pic As Picture In pictures
                                                            pic.Dispose()
                                                        Next
                                                        pictures = Nothing
                                                    End If
                                                Catch ex As Exception
                                                    Call New ErrorReporting.PrintErrors().LogPrintError(Enums.ObjectTypes.Unit_Account, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.PrintingRuntimeError, ex.ToString(), ex.StackTrace, gUsr.RefID, DT)
                                                End Try

                                                ' Image codes are always matched in bookmark form,
                                                ' even when the ID is 0. "[Pictures]" with ID 12
                                                ' becomes "[Pictures\v fc:12\v0]". Any exception
                                                ' before this line leaves the code unreplaced.
                                                sb.Replace(tfc.Code.Insert(tfc.Code.Length - 1, "\v fc:" & tfc.ID & "\v0"), bmp_PicturesPlaceHolder)
                                            Catch ex As Exception
                                                Call New ErrorReporting.PrintErrors().LogPrintError(Enums.ObjectTypes.Unit_Account, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.PrintingRuntimeError, ex.ToString(), ex.StackTrace, gUsr.RefID, DT)
                                            End Try
                                        End If
                                    Else
                                        'Handle Date Modifiers
                                        Dim dateModifierField As Enums.DateModifiers = Nothing
                                        ' baseFieldCode starts as the full field name and
                                        ' dateModifierField as the enum default;
                                        ' SetDateModifierAndField may replace both.
                                        Dim baseFieldCode As String = fieldName
                                        SetDateModifierAndField(fieldName, baseFieldCode, dateModifierField)
                                        ' If the base column is absent, fieldValue stays empty and
                                        ' the code is still replaced below using that empty value.
                                        ' Modifiers not listed in this Select also leave it empty.
                                        If drPrintInfo.Table.Columns.Contains(baseFieldCode) Then
                                            Select Case dateModifierField
                                                Case Enums.DateModifiers.None
                                                    ' The value comes from the base column, but the full
                                                    ' field name is passed to HandleSpecialFieldCodes.
                                                    fieldValue = HandleSpecialFieldCodes(fieldName, sNull(drPrintInfo(baseFieldCode), 0, True))
                                                Case Enums.DateModifiers.ShortDate
                                                    Dim d As Date = CDate(dNull(drPrintInfo(baseFieldCode), 0, True))
                                                    fieldValue = d.ToShortDateString()
                                                    ' The formatted text is parsed back with CDate and
                                                    ' compared with the date dNull gives for Nothing;
                                                    ' any date at or before it prints as empty.
                                                    If CDate(fieldValue) <= CDate(dNull(Nothing, 0, True)) Then fieldValue = ""
                                                Case Enums.DateModifiers.LongDate
                                                    Dim d As Date = CDate(dNull(drPrintInfo(baseFieldCode), 0, True))
                                                    fieldValue = d.ToLongDateString()
                                                    If CDate(fieldValue) <= CDate(dNull(Nothing, 0, True)) Then fieldValue = ""
                                                Case Enums.DateModifiers.ShortTime
                                                    Dim d As Date = CDate(dNull(drPrintInfo(baseFieldCode), 0, True))
                                                    ' Time fields compare the Date directly against the
                                                    ' same lower bound instead of re-parsing the
                                                    ' formatted text.
                                                    If d <= CDate(dNull(Nothing, 0, True)) Then
                                                        fieldValue = ""
                                                    Else
                                                        fieldValue = d.ToShortTimeString()
                                                    End If
                                            End Select
                                        End If

                                        '**************************************************
                                        'Replace the field with the bookmark
                                        If tfc.ID <> 0 Then fieldCode = "[" & fieldName & "\v fc:" & tfc.ID & "\v0]"
                                        '**************************************************
                                        sb.Replace(fieldCode, CleanedAndParameterizedFieldCodeData(fieldValue, tfc))
                                    End If
                                Catch ex As Exception
                                    ' A failure on one field is logged and the loop moves to the
                                    ' next field; that field's code stays in this recipient's RTF.
                                    Call New ErrorReporting.PrintErrors().LogPrintError(Enums.ObjectTypes.Unit_Account, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.PrintingRuntimeError, "Empty Catch: " & ex.ToString(), ex.StackTrace, gUsr.RefID, DT)
                                End Try
                            Next

                            ' The mailing address comes only from the recipient row's Mailing*
                            ' columns.
                            Dim address As New Address
                            address.Name = sNull(drRecipientInfo("Recipient"), 0, True)
                            address.InCareOf = sNull(drRecipientInfo("InCareOf"), 0, True)
                            address.UnitNumber = sNull(drRecipientInfo("MailingUnitNumber"), 0, True)
                            address.Address1 = sNull(drRecipientInfo("MailingAddress1"), 0, True)
                            address.Address2 = sNull(drRecipientInfo("MailingAddress2"), 0, True)
                            address.City = sNull(drRecipientInfo("MailingCity"), 0, True)
                            address.State = sNull(drRecipientInfo("MailingState"), 0, True)
                            address.Zip = sNull(drRecipientInfo("MailingZip"), 0, True)
                            address.Country = sNull(drRecipientInfo("MailingCountry"), 0, True)

                            ' The contact repeats the same address data, adds the ContactID, and
                            ' is bound to this engine's connection settings and user.
                            Dim contact As New Contact(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr)) With {
                                .Address1 = sNull(drRecipientInfo("MailingAddress1"), 0, True),
                                .Address2 = sNull(drRecipientInfo("MailingAddress2"), 0, True),
                                .City = sNull(drRecipientInfo("MailingCity"), 0, True),
                                .Country = sNull(drRecipientInfo("MailingCountry"), 0, True),
                                .DisplayName = sNull(drRecipientInfo("Recipient"), 0, True),
                                .State = sNull(drRecipientInfo("MailingState"), 0, True),
                                .ZipCode = sNull(drRecipientInfo("MailingZip"), 0, True),
                                .ContactID = iNull(drRecipientInfo("ContactID"), 0, True)
                            }
                            ' Exactly one email entry is added per contact, even when the
                            ' RecipientEmail column is null or empty.
                            contact.EmailAddresses.Add(New EmailAddress With {
                            .Email = sNull(drRecipientInfo("RecipientEmail"), 0, True)
                            })


                            '**************************************
                            'Create document reference here
                            Dim tmpFile As New TempFileHandler
                            ' The document is registered under the Mail_Matrix object type and
                            ' points at the temp file path before the file is written.
                            Dim pDoc As New PrintDocument(Enums.ObjectTypes.Mail_Matrix,
                                                  sNull(drRecipientInfo("Recipient"), 0, True),
                                              address,
                                                  iNull(drRecipientInfo("ContactID"), 0, True),
                                                      iNull(drRecipientInfo("DeliveryMethod"), 0, True),
                                                  pj,
                                                  tmpFile.FullPath, contact, False)
                            ' The violation number is wrapped in brackets, e.g. 123 becomes
                            ' "[123]".
                            pDoc.ReferenceNumber = "[" & sNull(drPrintInfo("ViolationNumber"), 0, True) & "]"
                            Try
                                ' The document is added only after the file is written. A write
                                ' failure logs the error, shows a message box with the path, and
                                ' drops this recipient's letter. lRecipientCount has already been
                                ' incremented, so the alert below will not report it.
                                tmpFile.TryCreateFile(sb.ToString())
                                mDocuments.Add(pDoc)

                            Catch ex As Exception
                                Call New ErrorReporting.PrintErrors().LogPrintError(Enums.ObjectTypes.Unit_Account, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.PrintingRuntimeError, ex.ToString(), ex.StackTrace, gUsr.RefID, DT)
                                MsgBox("Path:  " & tmpFile.FullPath & vbCrLf & vbCrLf & "Error:  " & ex.Message)
                            End Try
                            '**************************************

                            'End of Document Creation
                        End If
                    Next

                    ' This alert covers only the case where no recipient row had a non-zero
                    ' DeliveryMethod; the method still returns True.
                    If lRecipientCount = 0 Then
                        eAlertMsg = "Letters were not generated. Please review the Mail Matrix settings for the intended recipients."
                    End If

                    Return True
                End If

                Return False
            Catch ex As Exception
                ' Replaces erMsg entirely with the full exception text, discarding any messages
                ' accumulated earlier in the call.
                Call New ErrorReporting.PrintErrors().LogPrintError(Enums.ObjectTypes.Unit_Account, pj.TemplateID, ErrorReporting.Enums.PrintingErrors.PrintingRuntimeError, ex.ToString(), ex.StackTrace, gUsr.RefID, DT)
                erMsg = ex.ToString()
                Return False
            End Try
        Catch ex As Exception
            ' Records the fault with the method timer and rethrows the original exception to the
            ' caller.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            ' Runs on every exit, including early returns, so each call logs its elapsed time
            ' exactly once.
            stpwch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stpwch.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function
#End Region

#End Region

End Class
