' Builds one filled-in RTF letter for each eligible recipient of an architectural step and queues
' each letter as a print document on the engine. The method runs two stored procedures in order:
' the first returns the job's print-info row, and its UnitAccountID feeds the second, which
' returns the recipient rows. The template comes either from content carried on the job or from a
' load by template ID. For each recipient its field codes are replaced from the recipient row,
' from the print-info row (with optional date formatting), or with hex-encoded pictures. Each
' finished RTF is written to a temp file and wrapped in a PrintDocument added to mDocuments, while
' failures are logged through PrintErrors and joined into eMsg.
Imports Common_Objects
Imports EO.Pdf
Imports ErrorReporting
Imports ErrorReporting.Enums
Imports EO.Pdf.Runtime
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Reflection
Imports ArcClasses
Imports System.Text
Imports CaliberData
Imports ThirdPartyPrinting
Imports System.IO
Imports CommonClasses
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects


Partial Public Class PrintEngine

#Region "Public Functions"

    ''' <summary>
    ''' Returns True when every load step succeeded and the recipient loop finished, even if some
    ''' temp files failed or no recipient qualified. Returns False on a load failure, on
    ''' cancellation or on a handled exception, with the reason in eMsg. Messages are appended to
    ''' any text the caller already put in eMsg, separated by "|", so a caller passing "" gets only
    ''' this call's errors.
    ''' </summary>
    Public Function GenerateArchitecturalLetters(ByVal pj As PrintLetterJobItem, ByRef eMsg As String) As Boolean
        ' Pairs with the elapsed-time entry written in the Finally block, which uses the same
        ' method handle and category.
        LoggingService.MethodTimeLogger.Enter(
            MethodBase.GetCurrentMethod(),
            "Shared.Print Engine",
            False)

        Dim sw As Stopwatch =
            System.Diagnostics.Stopwatch.StartNew()
        ' The outer handler only sees exceptions escaping the inner handler, records them as
        ' faults and rethrows. The inner handler turns ordinary failures into a False result.
        Try
            Try

                Dim ds As New System.Data.DataSet
                Dim dsPrintInfo As New System.Data.DataSet
                Dim dtRecipients As System.Data.DataTable = Nothing
                Dim dr As System.Data.DataRow = Nothing

                ' Template content carried on the job takes priority over loading the template by
                ' TemplateID.
                Dim T As Template = IIf(String.IsNullOrEmpty(pj.TemplateContent),
                                        LoadTemplate(pj.TemplateID),
                                        New Template(pj.TemplateContent))
                ' Supplied content never goes through a load by ID, so it is flagged as loaded,
                ' given a blank name and has its field codes parsed here, before the substitution
                ' loop reads T.FieldCodes.
                If Not String.IsNullOrEmpty(pj.TemplateContent) Then
                    T.DocLoaded = True
                    T.Name = String.Empty
                    T.ParseFieldCodesFromRTF()
                End If

                Dim LoadedPrintInfo As Boolean = False
                Dim LoadedRecipients As Boolean = False
                Dim LoadedTemplate As Boolean = False
                Dim UnitAccountID As Integer = 0
                Dim tEmsg As String = ""
                ' pj.Tag must hold an ArcStep; if it is Nothing, setting TemplateName below throws
                ' and the inner handler returns False.
                Dim [aS] As ArcStep = pj.Tag
                Dim qryPrintInfo As String = ""

                'Get the Print Data
                Try
                    qryPrintInfo = "EXEC GetArchitecturalPrintInfo " & iNull(pj.ID, 1)
                    ' Only the first PrintInfo row is used. It stays in dr for the whole method as
                    ' the source of non-recipient field codes, the reference number and the logo.
                    ' An empty result leaves LoadedPrintInfo False.
                    If DT.SelectFill(qryPrintInfo, "PrintInfo", dsPrintInfo, tEmsg) Then
                        If dsPrintInfo.Tables("PrintInfo") IsNot Nothing _
                            AndAlso dsPrintInfo.Tables("PrintInfo").Rows.Count > 0 Then
                            dr = dsPrintInfo.Tables("PrintInfo").Rows(0)
                            ' UnitAccountID selects whose recipients are fetched next, so this
                            ' query must succeed first.
                            UnitAccountID = iNull(dr.Item("UnitAccountID"))
                            LoadedPrintInfo = True
                        End If
                    Else
                        ' A failed fill with no message text is not logged here; the generic
                        ' "failed to produce any data" text below then covers it.
                        If tEmsg <> "" Then
                            Dim pe = New PrintErrors()
                            pe.LogPrintError(ObjectTypes.ArcStep,
                                             pj.TemplateID,
                                             PrintingErrors.FailureToFillTemplate,
                                             tEmsg,
                                             "",
                                             gUsr.RefID, DT)

                            If (eMsg = "") Then
                                eMsg = tEmsg
                            Else
                                eMsg = eMsg & "|" & tEmsg
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Dim pe = New PrintErrors()
                    pe.LogPrintError(ObjectTypes.ArcStep,
                                     pj.TemplateID,
                                     PrintingErrors.FailureToFillTemplate,
                                     ex.ToString(),
                                     ex.StackTrace,
                                     gUsr.RefID, DT)

                    If (eMsg = "") Then
                        eMsg = ex.Message
                    Else
                        eMsg = eMsg & "|" & ex.Message
                    End If
                End Try

                ' Each stage returns early, so the message from the first failing stage is kept
                ' and later queries are never run.
                If Not LoadedPrintInfo Then
                    If (eMsg = "") Then
                        eMsg = "The query (" & qryPrintInfo & ") failed to produce any data."
                    End If
                    Return False
                End If
                ' Cleared so that the recipient query reports only its own error text.
                tEmsg = ""

                Try
                    qryPrintInfo = "EXEC GetArchitecturalLetterRecipients " & iNull(UnitAccountID, 1)
                    If DT.SelectFill(qryPrintInfo, "RecipientInfo", ds, tEmsg) Then
                        ' A returned table counts as loaded even with zero rows; the loop then
                        ' adds no documents and the method still returns True.
                        If ds.Tables("RecipientInfo") IsNot Nothing Then
                            dtRecipients = ds.Tables("RecipientInfo")
                            LoadedRecipients = True
                        End If
                    Else
                        If tEmsg <> "" Then
                            Dim pe = New PrintErrors()
                            pe.LogPrintError(ObjectTypes.ArcStep,
                                             pj.TemplateID,
                                             PrintingErrors.FailureToFillTemplate,
                                             tEmsg,
                                             "",
                                             gUsr.RefID, DT)

                            If (eMsg = "") Then
                                eMsg = tEmsg
                            Else
                                eMsg = eMsg & "|" & tEmsg
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Dim pe = New PrintErrors()
                    pe.LogPrintError(ObjectTypes.ArcStep,
                                     pj.TemplateID,
                                     PrintingErrors.FailureToFillTemplate,
                                     ex.ToString(),
                                     ex.StackTrace,
                                     gUsr.RefID, DT)

                    If (eMsg = "") Then
                        eMsg = ex.Message
                    Else
                        eMsg = eMsg & "|" & ex.Message
                    End If
                End Try

                If Not LoadedRecipients Then
                    If (eMsg = "") Then
                        eMsg = "The query (" & qryPrintInfo & ") failed to produce any recipients."
                    End If
                    Return False
                End If

                If T IsNot Nothing Then
                    ' LoadRTFDocument writes into eMsg by reference, so a load failure both logs
                    ' that text and returns it. A successful load still counts only when the RTF
                    ' is non-empty and recognised as RTF.
                    If T.LoadRTFDocument(eMsg) Then
                        If T.RTF <> "" And T.IsRTF Then
                            LoadedTemplate = True
                        End If
                    Else
                        Dim pe = New PrintErrors()
                        pe.LogPrintError(ObjectTypes.ArcStep,
                                         pj.TemplateID,
                                         PrintingErrors.FailureToFillTemplate,
                                         eMsg,
                                         "",
                                         gUsr.RefID, DT)

                    End If
                    ' Set whenever a template object exists, even if its load failed.
                    [aS].TemplateName = T.Name
                End If

                If Not LoadedTemplate Then
                    If (eMsg = "") Then
                        eMsg = "The template (id=" & pj.TemplateID & ") failed to load properly."
                    End If
                    Return False
                End If

                If LoadedPrintInfo And LoadedRecipients And LoadedTemplate Then

                    ' Counts only the recipients that get a letter, so skipped rows leave no gaps
                    ' in the numbering written into the hidden header.
                    Dim RecipientCount As Integer = 0

                    ' Each contact in this letter gets his/her own letter...
                    For Each R As DataRow In dtRecipients.Rows

                        ' Cancellation is checked once per recipient; documents already added to
                        ' mDocuments for earlier recipients stay there.
                        If bCancelled Then
                            Return False
                        End If

                        ' With a template loaded by ID, a recipient whose DeliveryMethod is 0 gets
                        ' no letter. With content supplied on the job, every recipient row is
                        ' used.
                        If iNull(R.Item("DeliveryMethod"), 0) <> 0 OrElse
                            Not String.IsNullOrEmpty(pj.TemplateContent) Then
                            ' Each recipient starts from a fresh copy of the template text.
                            ' Collapsing "\v0 ]" to "\v0]" makes tagged field codes match the
                            ' exact "[Name\v fc:ID\v0]" strings built below for replacement.
                            Dim tRTF As String = T.RTF.Replace("\v0 ]", "\v0]")
                            RecipientCount += 1

                            For Each T1 As TemplateFieldCode In T.FieldCodes

                                Dim fc As String = T1.Code
                                ' Brackets are stripped to get the column name, e.g. "[Recipient]"
                                ' becomes "Recipient".
                                Dim fcClean As String = fc.Replace("[", "").Replace("]", "")

                                Dim fcData As String = ""


                                ' Recipient codes are looked up by their raw bracketed code and
                                ' filled from the current recipient row R. Other text codes are
                                ' filled from the print-info row dr in the last branch.
                                If RecipientFieldCodes.Contains(T1.Code) Then
                                    ' A missing column leaves fcData empty. The code is still
                                    ' replaced, with whatever CleanedAndParameterizedFieldCodeData
                                    ' yields for empty data.
                                    If R.Table.Columns.Contains(fcClean) Then
                                        fcData = HandleSpecialFieldCodes(fcClean, sNull(R.Item(fcClean)))
                                    End If

                                    ' A code with ID 0 is matched as plain text; otherwise the
                                    ' match must include the hidden-text tag carrying the ID, e.g.
                                    ' ID 12 gives "[City\v fc:12\v0]". Replace changes every
                                    ' occurrence.
                                    If T1.ID <> 0 Then fc = "[" & fcClean & "\v fc:" & T1.ID & "\v0]"
                                    tRTF = tRTF.Replace(fc, CleanedAndParameterizedFieldCodeData(fcData, T1))
                                ElseIf T1.IsImage Then
                                    ' Only the field named "pictures" (in any case) expands to the
                                    ' picture list. Any image code may also be filled as a logo
                                    ' further down.
                                    If fcClean.ToLower = "pictures" Then
                                        Try
                                            Dim fcDataHolder As String = ""
                                            ' Checked against the current tRTF, so the caption
                                            ' layout knows whether an outer table row must be
                                            ' opened around the nested one.
                                            Dim bFCinsideTable As Boolean = IsFieldCodeInsideATable(tRTF, T1)

                                            Dim PictureList As New List(Of Picture)
                                            If fcClean.ToLower = "pictures" Then
                                                PictureList = GetPictureList(ObjectTypes.ArcStep, T1, pj.ID)
                                            End If
                                            If PictureList Is Nothing Then PictureList = New List(Of Picture)
                                            For Each P As Picture In PictureList
                                                Dim SB As New System.Text.StringBuilder
                                                Dim Caption As String = "", PicEnd As String = ""
                                                ' A picture without a decoded image is fetched as a
                                                ' blob into P.Bin and decoded only to learn its
                                                ' size. A failed download is logged and that picture
                                                ' is left out, while the rest continue.
                                                If P.Image Is Nothing Then
                                                    If DT.DownloadObject(P.Bin, "Documents", "DocumentID", "DocBlob", iNull(P.ID), tEmsg) Then
                                                        Dim ms As New MemoryStream
                                                        ms.Write(P.Bin, 0, P.Bin.Length)
                                                        P.Image = Image.FromStream(ms)
                                                        ms.Close()
                                                        ms.Dispose()
                                                        ms = Nothing
                                                        GCwrap.Collect()
                                                    Else
                                                        Dim PE As New PrintErrors
                                                        PE.LogPrintError(ObjectTypes.Photos, pj.TemplateID, PrintingErrors.ImageNotLoaded, "Failure loading pictrue - DT.DownloadObject: " & vbCrLf & tEmsg, "", gUsr.RefID, DT)
                                                        Continue For
                                                    End If
                                                End If

                                                ' Both limits at 0 mean unset and fall back to 200
                                                ' by 200; a single 0 limit is kept as it is.
                                                If T1.MaxHeight = 0 And T1.MaxWidth = 0 Then
                                                    T1.MaxHeight = 200
                                                    T1.MaxWidth = 200
                                                End If

                                                Dim PICT_X As Integer
                                                Dim PICT_Y As Integer

                                                ' The longer side is pinned to its limit and the
                                                ' other side is scaled by the aspect ratio, then
                                                ' rounded to an Integer. An 800 by 600 image with
                                                ' 200 by 200 limits gives 200 by 150, written as
                                                ' picw 3000 and pich 2250. A 300 by 600 image gives
                                                ' 100 by 200, and a square image follows the height
                                                ' branch.
                                                If P.Image.Width > P.Image.Height Then
                                                    PICT_X = T1.MaxWidth
                                                    PICT_Y = (P.Image.Height / P.Image.Width) * PICT_X
                                                Else
                                                    PICT_Y = T1.MaxHeight
                                                    PICT_X = (P.Image.Width / P.Image.Height) * PICT_Y
                                                End If
                                                Dim addNewLine As Boolean = PictureList.Count > 1 And PictureList.IndexOf(P) = 0
                                                If P.Caption <> "" Then
                                                    ' With a caption, the picture goes in one nested
                                                    ' table row and the caption, centred at \fs12, in a
                                                    ' second nested row. Outside a table, the extra
                                                    ' \trowd and \itap1 markup opens an outer row that
                                                    ' PicEnd closes.
                                                    Caption = "{" & IIf(bFCinsideTable = False, "\trowd\trql\cellx" & (PICT_X * 15) & "\intbl\itap1", "") & "\intbl\itap2{\pict\picscalex100\picscaley100\picw" & (PICT_X * 15) & "\pich" & (PICT_Y * 15) & "\picwgoal" & PICT_X * 15 & "\pichgoal" & PICT_Y * 15 & "\jpegblip"
                                                    PicEnd = "}{\nestcell{\nonesttables\par}\pard}{\*\nesttableprops " &
                                                                "\trowd\trqc\cellx" & PICT_X * 15 & "\nestrow}" &
                                                                "\intbl\itap2\qc{\fs12{" & RtfText(P.Caption) & "}}{\nestcell{\nonesttables\par}\pard}{\*\nesttableprops " &
                                                                "\trowd\trqc\cellx" & PICT_X * 15 & "\nestrow}" & IIf(bFCinsideTable = False, "\intbl\itap1\cell\row\pard\itap0", "") & "}"
                                                Else
                                                    Caption = "{\pict\picscalex100\picscaley100\picw" & (PICT_X * 15) & "\pich" & (PICT_Y * 15) & "\picwgoal" & (PICT_X * 15) & "\pichgoal" & (PICT_Y * 15) & "\jpegblip"

                                                    PicEnd = "} "
                                                End If
                                                ' The decoded image is needed only for its size; the
                                                ' raw bytes in P.Bin are what gets embedded.
                                                P.Image.Dispose()
                                                P.Image = Nothing

                                                GCwrap.Collect()

                                                ' Each byte becomes two lowercase hex digits, with a
                                                ' line break before every 64th byte. For example,
                                                ' 130 bytes give three lines of 128, 128 and 4
                                                ' digits, the first preceded by a break.
                                                For i As Integer = 0 To P.Bin.Length - 1
                                                    If i Mod 64 = 0 Then SB.Append(System.Environment.NewLine)
                                                    SB.AppendFormat("{0:x2}", P.Bin(i))

                                                Next
                                                P.Bin = Nothing
                                                P.Bin = Nothing
                                                GCwrap.Collect()
                                                fcData = SB.ToString
                                                ' Pictures are concatenated in list order, so all of
                                                ' them land where the single field code was.
                                                fcDataHolder = fcDataHolder & Caption & fcData.ToString & PicEnd

                                            Next

                                            ' Disposal errors are logged but do not stop the
                                            ' replacement that follows.
                                            Try
                                                If PictureList IsNot Nothing Then
                                                    For Each P As Picture In PictureList
                                                        P.Dispose()
                                                    Next
                                                    PictureList = Nothing
                                                End If
                                            Catch ex As Exception
                                                Dim PE As New PrintErrors
                                                PE.LogPrintError(ObjectTypes.Photos, pj.TemplateID, PrintingErrors.ImageNotLoaded, ex.ToString, ex.StackTrace, gUsr.RefID, DT)
                                            End Try
                                            GCwrap.Collect()


                                            ' The tagged form is rebuilt by inserting "\v
                                            ' fc:ID\v0" before the closing bracket, e.g.
                                            ' "[Pictures]" with ID 5 becomes "[Pictures\v
                                            ' fc:5\v0]". If anything above throws, this line is
                                            ' skipped and the field code stays in the letter.
                                            tRTF = tRTF.Replace(T1.Code.Insert(T1.Code.Length - 1, "\v fc:" & T1.ID & "\v0"), fcDataHolder)
                                        Catch ex As Exception
                                            Dim PE As New PrintErrors
                                            PE.LogPrintError(ObjectTypes.Photos, pj.TemplateID, PrintingErrors.ImageNotLoaded, ex.ToString, ex.StackTrace, gUsr.RefID, DT)
                                        End Try
                                    End If
                                    ' An image code whose name matches a non-null column of the
                                    ' print-info row is treated as a logo. That column must hold a
                                    ' byte array, or the cast throws into the inner handler. The
                                    ' method then returns False, and letters already queued for
                                    ' earlier recipients stay queued.
                                    If dr.Table.Columns.Contains(fcClean) AndAlso Not IsDBNull(dr.Item(fcClean)) Then
                                        ' logo field
                                        Dim b() As Byte = CType(dr.Item(fcClean), Byte())
                                        Dim sb As New System.Text.StringBuilder
                                        Dim ms As New MemoryStream
                                        Dim Caption As String, PicEnd As String
                                        Dim EmbeddedImagePath As String = "", LogoCaption As String = ""
                                        Dim bFCinsideTable As Boolean = IsFieldCodeInsideATable(tRTF, T1)

                                        ms.Write(b, 0, b.Length)

                                        ' As with pictures, the image is decoded only to size it,
                                        ' using the same 200 by 200 default and aspect rule; the
                                        ' original bytes are what gets embedded.
                                        Dim theImage As Image = Image.FromStream(ms)

                                        If T1.MaxHeight = 0 And T1.MaxWidth = 0 Then
                                            T1.MaxHeight = 200
                                            T1.MaxWidth = 200
                                        End If

                                        Dim PICT_X As Integer
                                        Dim PICT_Y As Integer
                                        If theImage.Width > theImage.Height Then
                                            PICT_X = T1.MaxWidth
                                            PICT_Y = (theImage.Height / theImage.Width) * PICT_X
                                        Else
                                            PICT_Y = T1.MaxHeight
                                            PICT_X = (theImage.Width / theImage.Height) * PICT_Y
                                        End If

                                        theImage.Dispose()
                                        ms.Dispose()
                                        If LogoCaption <> "" Then
                                            Caption = "{" & IIf(bFCinsideTable = False, "\trowd\trql\cellx" & (PICT_X * 15) & "\intbl\itap1", "") & "\intbl\itap2{\pict\picscalex100\picscaley100\picw" & (PICT_X * 15) & "\pich" & (PICT_Y * 15) & "\picwgoal" & PICT_X * 15 & "\pichgoal" & PICT_Y * 15 & "\jpegblip"
                                            PicEnd = "}{\nestcell{\nonesttables\par}\pard}{\*\nesttableprops " &
                                                        "\trowd\trqc\cellx" & PICT_X * 15 & "\nestrow}" &
                                                        "\intbl\itap2\qc{\fs12{" & LogoCaption & "}}{\nestcell{\nonesttables\par}\pard}{\*\nesttableprops " &
                                                        "\trowd\trqc\cellx" & PICT_X * 15 & "\nestrow}" & IIf(bFCinsideTable = False, "\intbl\itap1\cell\row\pard\itap0", "") & "}"
                                        Else
                                            Caption = "{\pict\picscalex100\picscaley100\picw" & (PICT_X * 15) & "\pich" & (PICT_Y * 15) & "\picwgoal" & (PICT_X * 15) & "\pichgoal" & (PICT_Y * 15) & "\jpegblip"
                                            PicEnd = "}"
                                        End If
                                        ' Uses the same hex layout as the pictures: two digits per
                                        ' byte and a break before every 64th byte.
                                        For i As Integer = 0 To b.Length - 1
                                            If i Mod 64 = 0 Then sb.Append(System.Environment.NewLine)
                                            sb.AppendFormat("{0:x2}", b(i))
                                        Next
                                        fcData = sb.ToString
                                        EmbeddedImagePath = Caption & fcData.ToString & PicEnd
                                        tRTF = tRTF.Replace(T1.Code.Insert(T1.Code.Length - 1, "\v fc:" & T1.ID & "\v0"), EmbeddedImagePath)
                                    End If
                                Else
                                    'Date Field with modifier
                                    Dim eModifier As DateModifiers = DateModifiers.None
                                    ' Starts as the full code, so a field without a modifier looks
                                    ' up its own name.
                                    Dim fcClean_withoutDateModifier As String = fcClean

                                    ' Splits a trailing date modifier off the field name. Only the
                                    ' four cases below produce output, and a missing column leaves
                                    ' fcData empty.
                                    SetDateModifierAndField(fcClean, fcClean_withoutDateModifier, eModifier)
                                    If dr.Table.Columns.Contains(fcClean_withoutDateModifier) Then
                                        Select Case eModifier
                                            Case DateModifiers.None
                                                ' Without a modifier, the full cleaned code, not the
                                                ' stripped name, is passed to
                                                ' HandleSpecialFieldCodes.
                                                fcData = HandleSpecialFieldCodes(fcClean, sNull(dr.Item(fcClean_withoutDateModifier)))
                                            ' The date and time strings follow the current culture
                                            ' of the running thread.
                                            Case DateModifiers.ShortDate
                                                Dim TempDate As Date = dNull(dr.Item(fcClean_withoutDateModifier))
                                                fcData = TempDate.ToShortDateString
                                            Case DateModifiers.LongDate
                                                Dim TempDate As Date = dNull(dr.Item(fcClean_withoutDateModifier))
                                                fcData = TempDate.ToLongDateString
                                            Case DateModifiers.ShortTime
                                                Dim TempDate As Date = dNull(dr.Item(fcClean_withoutDateModifier))
                                                fcData = TempDate.ToShortTimeString
                                        End Select
                                    End If

                                    If T1.ID <> 0 Then fc = "[" & fcClean & "\v fc:" & T1.ID & "\v0]"
                                    tRTF = tRTF.Replace(fc, CleanedAndParameterizedFieldCodeData(fcData, T1))
                                End If
                            Next

                            ' Only letters from a stored template get the hidden header. Removing
                            ' six characters drops the leading "{\rtf1" and puts it back followed
                            ' by a hidden group. For example, contact 17, delivery method 2, the
                            ' third letter and job 9 give "{\rtf1\v{17|24|2|3|9}" ahead of the
                            ' rest of the document.
                            If String.IsNullOrEmpty(pj.TemplateContent) Then
                                tRTF = "{\rtf1\v{" & iNull(R.Item("ContactID")) & "|24|" & iNull(R.Item("DeliveryMethod")) & "|" & RecipientCount & "|" & pj.JobID & "}" & tRTF.Remove(0, 6)
                            End If

                            ' The same recipient columns fill both the postal Address and the
                            ' Contact handed to the PrintDocument; only the Contact also carries
                            ' the recipient e-mail.
                            Dim C As New Address
                            C.Name = sNull(R.Item("Recipient"))
                            C.InCareOf = sNull(R.Item("InCareOf"))
                            C.UnitNumber = sNull(R.Item("MailingUnitNumber"))
                            C.Address1 = sNull(R.Item("MailingAddress1"))
                            C.Address2 = sNull(R.Item("MailingAddress2"))
                            C.City = sNull(R.Item("MailingCity"))
                            C.State = sNull(R.Item("MailingState"))
                            C.Zip = sNull(R.Item("MailingZip"))
                            C.Country = sNull(R.Item("MailingCountry"))

                            Dim tCon As New Contact(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr))
                            tCon.Address1 = sNull(R.Item("MailingAddress1"))
                            tCon.Address2 = sNull(R.Item("MailingAddress2"))
                            tCon.City = sNull(R.Item("MailingCity"))
                            tCon.Country = sNull(R.Item("MailingCountry"))
                            tCon.DisplayName = sNull(R.Item("Recipient"))
                            tCon.State = sNull(R.Item("MailingState"))
                            tCon.ZipCode = sNull(R.Item("MailingZip"))
                            tCon.ContactID = iNull(R.Item("ContactID"))

                            Dim tEA As New EmailAddress
                            tEA.Email = sNull(R.Item("RecipientEmail"))
                            tCon.EmailAddresses.Add(tEA)

                            ' pj.Recipient is overwritten for each recipient, so after the loop it
                            ' holds the last included recipient's name.
                            pj.Recipient = C.Name
                            ' The PrintDocument is given the temp file path before the file is
                            ' written.
                            Dim TFH As New TempFileHandler()
                            Dim PD As New PrintDocument(ObjectTypes.Architectural,
                                                        sNull(R.Item("Recipient")),
                                                        C,
                                                        iNull(R.Item("ContactID")),
                                                        iNull(R.Item("DeliveryMethod")),
                                                        pj, TFH.FullPath, tCon, False)
                            ' The reference number comes from the shared print-info row, so every
                            ' recipient's letter carries the same bracketed number.
                            PD.ReferenceNumber = "[" & sNull(dr.Item("ArchitecturalNumber")) & "]"

                            Try

                                ' The document is queued only after its file is written. If
                                ' writing throws, the document is left out, the error is logged
                                ' and shown in a message box, and the loop moves on to the next
                                ' recipient.
                                TFH.TryCreateFile(tRTF)
                                mDocuments.Add(PD)

                            Catch ex As Exception
                                Dim pe = New PrintErrors()
                                pe.LogPrintError(ObjectTypes.ArcStep,
                                                 pj.TemplateID,
                                                 PrintingErrors.FailureToFillTemplate,
                                                 "Path: " & TFH.FullPath & " Error: " & vbCrLf & ex.ToString(),
                                                 ex.StackTrace,
                                                 gUsr.RefID, DT)

                                MsgBox("Path:  " & TFH.FullPath & vbCrLf & vbCrLf &
                                            "Error:  " & ex.Message)
                            End Try
                        End If
                    Next
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                ' Any unhandled failure in the steps above lands here. eMsg is then replaced, not
                ' appended to, with the full exception text.
                Dim pe = New PrintErrors()
                pe.LogPrintError(ObjectTypes.ArcStep,
                                 pj.TemplateID,
                                 PrintingErrors.FailureToFillTemplate,
                                 ex.ToString(),
                                 ex.StackTrace,
                                 gUsr.RefID, DT)

                eMsg = ex.ToString
                Return False
            End Try
        Catch ex As Exception
            ' Reached only when the inner handler itself throws; the exception is recorded and
            ' then rethrown.
            LoggingService.MethodTimeLogger.Fault(
                MethodBase.GetCurrentMethod(),
                ex)
            Throw

        Finally
            ' Runs on every exit, including the early Returns, so each call logs its elapsed time.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                "Shared.Print Engine")

        End Try
    End Function

#End Region

End Class
