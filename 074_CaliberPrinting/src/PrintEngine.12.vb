' Turns the recipients in masterRecipients into PrintDocument entries appended to mDocuments.
' AddExtraDocument points every recipient at one existing file. GenerateMiscellaneousDocuments
' clears mDocuments, then builds an RTF letter per recipient from that recipient's template and
' data row, and writes each letter to a temporary file. Field codes are replaced with row values,
' with formatted dates, with stored-procedure text, or with images hex-encoded as RTF picture
' groups. Both methods copy the recipient address into a Contact the same way, log each
' recipient's failure and continue, and return False only when the failure happens outside the
' loop. Calling GenerateMiscellaneousDocuments after AddExtraDocument discards the extra
' documents, so the extra documents must be added afterwards.
#Region " Imports "

Imports System.IO
Imports System.Text
Imports CaliberData
Imports CaliberPrinting.PrintEngine
Imports CommonClasses
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects.Globals

#End Region

Partial Public Class PrintEngine

#Region "addExtraDocument"
    ''' <summary>
    ''' Appends one PrintDocument per recipient, all sharing the same documentFilePath, to whatever
    ''' mDocuments already holds. Nothing is cleared first. A recipient whose add fails is logged
    ''' and skipped, so True can still mean some or no documents were added.
    ''' </summary>
    Public Function AddExtraDocument(ByVal documentFilePath As String, ByVal isPdf As Boolean) As Boolean
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()

        Try

            Dim pRecipient As PrintRecipient
            Dim pExtraDocument As PrintLetterJobItem
            Dim pContact As Contact
            For Each pRecipient In masterRecipients

                Try

                    ' A new job item for each recipient, so documents never share one. Its
                    ' properties stay at their defaults, unlike the template path, which fills in
                    ' type, template and client.
                    pExtraDocument = New PrintLetterJobItem
                    ' The Contact uses the global connection and current user, then takes the
                    ' recipient's address fields one by one. This is the same mapping
                    ' GenerateMiscellaneousDocuments uses.
                    pContact = New Contact(New ConnectionParameters(Globals.DT.ConnectionString,
                                                                    Globals.DT.URL,
                                                                    Globals.DT.ConnectionType,
                                                                    gUsr))

                    pContact.Address1 = pRecipient.Address.Address1
                    pContact.Address2 = pRecipient.Address.Address2
                    pContact.City = pRecipient.Address.City
                    pContact.Country = pRecipient.Address.Country
                    pContact.DisplayName = pRecipient.Recipient
                    pContact.State = pRecipient.Address.State
                    pContact.ZipCode = pRecipient.Address.Zip
                    pContact.ContactID = pRecipient.RecipientID

                    ' isPdf is passed straight through, so the caller decides how the shared file
                    ' is treated for every recipient.
                    Dim pDocument As New PrintDocument(pRecipient.RecipientType,
                                                       pRecipient.Recipient,
                                                       pRecipient.Address,
                                                       pRecipient.RecipientID,
                                                       pRecipient.DeliveryMethod,
                                                       pExtraDocument,
                                                       documentFilePath,
                                                       pContact,
                                                       isPdf)

                    Try
                        ' A failed add is logged with the path and shown in a modal message box,
                        ' which halts the loop until dismissed; the next recipient is then
                        ' processed.
                        mDocuments.Add(pDocument)
                    Catch ex As Exception

                        Dim perror As New ErrorReporting.PrintErrors
                        perror.LogPrintError(AlmeVo.Enums.ObjectTypes.Newsletter, -1, ErrorReporting.Enums.PrintingErrors.printFailure, "Path: " & documentFilePath & " Error: " & vbNewLine & ex.ToString, ex.StackTrace, gUsr.RefID, Globals.DT)
                        MsgBox("Path: " & " " & documentFilePath & vbNewLine & vbNewLine & "Error: " & " " & ex.Message)

                    End Try

                Catch ex As Exception

                    ' Catches failures while building the Contact or PrintDocument, such as a
                    ' recipient whose Address is Nothing. It logs them without a message box and
                    ' moves to the next recipient.
                    Dim perror As New ErrorReporting.PrintErrors
                    perror.LogPrintError(AlmeVo.Enums.ObjectTypes.Newsletter, -1, ErrorReporting.Enums.PrintingErrors.printFailure, ex.ToString, ex.StackTrace, gUsr.RefID, Globals.DT)

                End Try

            Next

        Catch ex As Exception

            ' Reached only for failures outside the per-recipient handlers, e.g. masterRecipients
            ' being Nothing. Documents already added stay in mDocuments.
            Dim perror As New ErrorReporting.PrintErrors
            perror.LogPrintError(AlmeVo.Enums.ObjectTypes.Newsletter, -1, ErrorReporting.Enums.PrintingErrors.printFailure, ex.ToString, ex.StackTrace, gUsr.RefID, Globals.DT)
            Return False

        End Try

        Return True

    End Function
#End Region

#Region "GenerateMiscellaneousDocuments"

    ''' <summary>
    ''' Rebuilds mDocuments from scratch: one RTF document per recipient that has both a template
    ''' and a data row. listDynamicFieldCodes supplies values for non-custom field codes that have
    ''' no matching column in the recipient's row.
    ''' </summary>
    Public Function GenerateMiscellaneousDocuments(Optional ByVal listDynamicFieldCodes As List(Of CustomFieldCode) = Nothing) As Boolean

        Dim stopwatch As Stopwatch = Stopwatch.StartNew()

        Try

            Dim iDocCount As Integer = 0

            ' Cleared first so the collection reflects only this run, which also drops anything
            ' AddExtraDocument appended earlier.
            mDocuments.Clear()

            bCancelled = False

            ' Replaced with an empty list so the later For Each over dynamic codes never runs on
            ' Nothing.
            If listDynamicFieldCodes Is Nothing Then
                listDynamicFieldCodes = New List(Of CustomFieldCode)
            End If

            For Each recipient As PrintRecipient In masterRecipients
                Try

                    ' A recipient whose template is not found produces no document, but is still
                    ' counted for progress below.
                    Dim pTemplate As Template = GetTemplate(recipient.TemplateID)
                    Dim pNewsletterJobItem As New PrintLetterJobItem

                    ' iDocCount counts every recipient, including those without templates, so the
                    ' last report is 100.
                    iDocCount += 1

                    ' Progress as a percentage of all recipients: the 3rd of 4 gives 3 * 100 / 4 =
                    ' 75. With no recipients the loop body never runs, so the division by Count
                    ' cannot hit zero.
                    RaiseEvent GenerateDocuments_StatusChanged(CType(iDocCount * 100 / masterRecipients.Count, Decimal), "Generating documents (" & iDocCount & " of " & masterRecipients.Count & ")" &
                                                               vbNewLine & vbNewLine &
                                                               "Please wait...")

                    If pTemplate IsNot Nothing Then

                        pNewsletterJobItem.JobItemType = AlmeVo.Enums.ObjectTypes.Newsletter
                        pNewsletterJobItem.TemplateID = recipient.TemplateID
                        pNewsletterJobItem.TemplateName = pTemplate.Name
                        pNewsletterJobItem.ClientID = recipient.ClientID

                        ' Normalizes the hidden marker's closing so the placeholders built later,
                        ' which end in "\v0]", match. "[Name\v fc:5\v0 ]" becomes "[Name\v
                        ' fc:5\v0]".
                        Dim sRTF As String = pTemplate.RTF.Replace("\v0 ]", "\v0]")

                        ' Without a data row the recipient gets no document and no temp file.
                        Dim pMiscellaneousDataRow As DataRow = GetRecipientDataRow(pTemplate, recipient)

                        If pMiscellaneousDataRow IsNot Nothing Then

                            ' Each replacement is applied to the same sRTF, so later field codes
                            ' see the text already produced by earlier ones.
                            For Each FieldCode As TemplateFieldCode In pTemplate.FieldCodes
                                Dim sReplacementCode As String = FieldCode.Code
                                ' Brackets are stripped to get the column name: "[FirstName]"
                                ' becomes "FirstName".
                                Dim cleanFieldCode As String = sReplacementCode.Replace("[", "").Replace("]", "")
                                Dim sFormattedFieldCodeData As String = ""

                                ' Images are handled only when the row has a column of that name.
                                ' Otherwise the placeholder is left in the RTF untouched.
                                If FieldCode.IsImage = True Then
                                    'This is image insertion.

                                    If pMiscellaneousDataRow.Table.Columns.Contains(cleanFieldCode) Then
                                        If IsDBNull(pMiscellaneousDataRow(cleanFieldCode)) = False Then
                                            Dim bytes As Byte() = CType(pMiscellaneousDataRow(cleanFieldCode), Byte())
                                            Dim ImageData As New StringBuilder()
                                            Dim ImageHeader As String
                                            Dim ImageTrailer As String
                                            Dim ImageCaptionControls As String
                                            Dim ImageCaptionNested As String
                                            Dim IsFieldCodeInTable As Boolean
                                            Dim ms As New System.IO.MemoryStream()
                                            Dim imageWidth As Integer
                                            Dim imageHeight As Integer

                                            ImageCaptionControls = ""
                                            ImageCaptionNested = ""

                                            ' Only the caption layout uses this, to decide whether
                                            ' to open its own outer table row.
                                            IsFieldCodeInTable = IsFieldCodeInsideATable(sRTF, FieldCode)
                                            ms.Write(bytes, 0, bytes.Length)

                                            Dim memoryImage As System.Drawing.Image
                                            memoryImage = System.Drawing.Image.FromStream(ms)

                                            ' Only when both limits are zero does the box default
                                            ' to 200 by 200; otherwise the template's limits are
                                            ' used as given.
                                            If FieldCode.MaxHeight = 0 And FieldCode.MaxWidth = 0 Then
                                                FieldCode.MaxHeight = 200
                                                FieldCode.MaxWidth = 200
                                            End If

                                            'set the image width and height based on the maximum allowed by the field code.
                                            If memoryImage.Width > memoryImage.Height Then
                                                'this image is wider than it is high, so we're going to set the width to the maximum
                                                'allowed and set the height based on it's aspect

                                                imageWidth = FieldCode.MaxWidth
                                                ' Landscape images take the full width and scale the
                                                ' height. 800x400 with MaxWidth 200 gives width 200
                                                ' and height (400 / 800) * 200 = 100. The Double
                                                ' result is rounded into the Integer.
                                                imageHeight = (memoryImage.Height / memoryImage.Width) * imageWidth
                                            Else
                                                'this image is higher than it is wide, so we're going to set the height to the maximum
                                                'allowed and set the width based on its aspect
                                                imageHeight = FieldCode.MaxHeight
                                                ' Portrait and square images take the full height.
                                                ' 300x600 with MaxHeight 200 gives height 200 and
                                                ' width 100. Images smaller than the box are scaled
                                                ' up, not kept at size.
                                                imageWidth = (memoryImage.Width / memoryImage.Height) * imageHeight
                                            End If

                                            ' The decoded image is needed only for its dimensions;
                                            ' the original bytes, not a re-encoded image, are what
                                            ' get embedded.
                                            memoryImage.Dispose()
                                            ms.Dispose()

                                            'add in caption controls if a caption is present
                                            If ImageCaptionNested <> "" Then

                                                ' Sizes are written in twips at 15 per pixel, so a
                                                ' 200 pixel width becomes 3000. The caption layout
                                                ' nests the picture and caption cells in a second
                                                ' table level.
                                                ImageHeader = "{" &
                                                            IIf(IsFieldCodeInTable = False, "\trowd\trql\cellx" & (imageWidth * 15) & "\intbl\itap1", "") &
                                                            "\intbl\itap2{\pict\picscalex100\picscaley100\picw" &
                                                            (imageWidth * 15) & "\pich" &
                                                            (imageHeight * 15) & "\picwgoal" &
                                                            (imageWidth * 15) & "\pichgoal" &
                                                            (imageHeight * 15) & "\jpegblip"

                                                ImageTrailer = "}" & "{\nestcell{\nonesttables\par}\pard}" &
                                                            "{\*\nesttableprops \trowd\trqc\cellx" & (imageWidth * 15) & "\nestrow}" &
                                                            "\intbl\itap2\qc{\fs12{" & ImageCaptionNested & "}}" &
                                                            "{\nestcell{\nonesttables\par}\pard}" &
                                                            "{\*\nesttableprops \trowd\trqc\cellx" & (imageWidth * 15) & "\nestrow}" & IIf(IsFieldCodeInTable = False, "\intbl\itap1\cell\row\pard\itap0", "") & "}"

                                            Else
                                                ' A bare picture group. The native sizes and goal
                                                ' sizes are equal, so the picture is shown at the
                                                ' computed size with 100 percent scaling. \jpegblip
                                                ' labels the data as JPEG; the stored bytes are
                                                ' written unchanged.
                                                ImageHeader = "{\pict\picscalex100\picscaley100\picw" &
                                                            (imageWidth * 15) & "\pich" &
                                                            (imageHeight * 15) & "\picwgoal" &
                                                            (imageWidth * 15) & "\pichgoal" &
                                                            (imageHeight * 15) & "\jpegblip"

                                                ' Only closes the \pict group opened by ImageHeader.
                                                ImageTrailer = "}"

                                            End If

                                            ' Encodes each byte as two lowercase hex digits, so
                                            ' 0xFF becomes "ff". A line break goes before every
                                            ' 64th byte, including the first, which keeps RTF
                                            ' lines at 128 hex characters.
                                            For i As Integer = 0 To bytes.Length - 1
                                                If i Mod 64 = 0 Then
                                                    ImageData.Append(Environment.NewLine)
                                                End If
                                                ImageData.AppendFormat("{0:x2}", bytes(i))
                                            Next
                                            sFormattedFieldCodeData = ImageData.ToString()

                                            'Add the startup file and also add the end of file code so that the \bin does not cause 
                                            'problems
                                            Dim sReplacementData As String = ImageHeader & sFormattedFieldCodeData.ToString() & ImageTrailer

                                            ' The placeholder is rebuilt with the hidden marker
                                            ' inserted before the closing bracket: "[Logo]" with
                                            ' ID 7 becomes "[Logo\v fc:7\v0]". Every occurrence is
                                            ' replaced.
                                            sRTF = sRTF.Replace(FieldCode.Code.Insert(FieldCode.Code.Length - 1, "\v fc:" & FieldCode.ID & "\v0"), sReplacementData)

                                        Else
                                            'No image was supplied by the adhoc document - so we're going to remove the image placeholder.
                                            sRTF = sRTF.Replace(FieldCode.Code.Insert(FieldCode.Code.Length - 1, "\v fc:" & FieldCode.ID & "\v0"), "")

                                        End If
                                    End If
                                Else
                                    'this is data replacement
                                    Select Case cleanFieldCode.ToLower
                                        ' Both special codes need a UnitAccountID column and fall
                                        ' back to empty text without one. A null UnitAccountID is
                                        ' passed as 0.
                                        Case "totalamountdue"
                                            If pMiscellaneousDataRow.Table.Columns.Contains("UnitAccountID") Then
                                                sFormattedFieldCodeData = GetTotalAmountDue(AlmeVo.xNullFunctions.iNull(pMiscellaneousDataRow("UnitAccountID"), 0, True))
                                            Else
                                                sFormattedFieldCodeData = ""
                                            End If

                                        Case "passesbadgeskeys"
                                            If pMiscellaneousDataRow.Table.Columns.Contains("UnitAccountID") Then
                                                Dim cmdParam As New ArrayList
                                                Dim sErrMsg As String = ""
                                                Dim dataSet As New DataSet

                                                cmdParam.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, AlmeVo.xNullFunctions.iNull(pMiscellaneousDataRow("UnitAccountID"), 0, True), "@UnitAccountID", ParameterDirection.Input, 0))

                                                ' Fills table "pbk". A failed call gives empty text,
                                                ' and sErrMsg is not shown anywhere.
                                                If Not Globals.DT.ExecuteSPFill("[GetMiscPassesBadgesKeysFieldCodeInfo]", CType(cmdParam.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), "pbk", dataSet, sErrMsg) Then
                                                    sFormattedFieldCodeData = ""
                                                ElseIf dataSet.Tables("pbk").Rows.Count > 0 Then
                                                    Dim sKeyData As String = ""

                                                    ' Each row starts a new line with " " and a line
                                                    ' break, so the text begins with a break. A row
                                                    ' reads "IssuedTo - PBKType[ - SerialNumber][ -
                                                    ' Issued: date - ]expiry", where the expiry is a
                                                    ' date or "Current".
                                                    For Each accessRow As DataRow In dataSet.Tables("pbk").Rows
                                                        sKeyData = sKeyData & " " & vbNewLine

                                                        sKeyData = sKeyData & AlmeVo.xNullFunctions.sNull(accessRow("IssuedTo"), 0, True) & " - " & AlmeVo.xNullFunctions.sNull(accessRow("PBKType"), 0, True)

                                                        If AlmeVo.xNullFunctions.sNull(accessRow("SerialNumber"), 0, True) <> "" Then
                                                            sKeyData = sKeyData & " - " & AlmeVo.xNullFunctions.sNull(accessRow("SerialNumber"), 0, True)
                                                        End If

                                                        Dim sDateFormat As String = "MM/dd/yyyy"
                                                        Dim dIssuedDate As Date = CType(AlmeVo.xNullFunctions.dNull(accessRow("IssuedDate"), 0, True), Date)
                                                        Dim dExpires As Date = CType(AlmeVo.xNullFunctions.dNull(accessRow("Expires"), 0, True), Date)

                                                        ' A date counts as set only when it is later than
                                                        ' what dNull returns for Nothing. Without an issue
                                                        ' date, the expiry text follows the type or serial
                                                        ' with no separator.
                                                        If dIssuedDate > AlmeVo.xNullFunctions.dNull(Nothing, 0, True) Then
                                                            sKeyData = sKeyData & " - Issued: " & dIssuedDate.ToString(sDateFormat) & " - "
                                                        End If

                                                        If dExpires > AlmeVo.xNullFunctions.dNull(Nothing, 0, True) Then
                                                            sKeyData = sKeyData & dExpires.ToString(sDateFormat)
                                                        Else
                                                            sKeyData = sKeyData & "Current"
                                                        End If
                                                    Next

                                                    sFormattedFieldCodeData = sKeyData
                                                Else
                                                    sFormattedFieldCodeData = ""
                                                End If


                                            End If

                                    End Select

                                    ' When the row has a column of this name, its value overwrites
                                    ' anything the Select above produced. For non-custom codes
                                    ' without a column, that value survives unless a dynamic field
                                    ' code matches.
                                    If pMiscellaneousDataRow.Table.Columns.Contains(cleanFieldCode) And FieldCode.IsCustomField = False Then

                                        Dim tDateModifier As AlmeVo.Enums.DateModifiers = AlmeVo.Enums.DateModifiers.NoDateModification
                                        Dim sSuggestedFieldName As String = cleanFieldCode

                                        ' sSuggestedFieldName and tDateModifier are read after
                                        ' this call as the column to use and the format to apply.
                                        SetDateModifierAndField(cleanFieldCode, sSuggestedFieldName, tDateModifier)

                                        ' A modifier not listed here leaves
                                        ' sFormattedFieldCodeData as it was, either empty or set
                                        ' by the special codes above.
                                        Select Case tDateModifier
                                            Case AlmeVo.Enums.DateModifiers.NoDateModification
                                                'no modification to the field (other than datetime server functions) was specified.
                                                'perform the datetime server analysis and then replace the data.
                                                sFormattedFieldCodeData = HandleSpecialFieldCodes(cleanFieldCode, AlmeVo.xNullFunctions.sNull(pMiscellaneousDataRow.Item(sSuggestedFieldName), 0, True))

                                            Case AlmeVo.Enums.DateModifiers.ShortDate
                                                Dim dateValue As Date = CType(AlmeVo.xNullFunctions.dNull(pMiscellaneousDataRow.Item(sSuggestedFieldName), 0, True), Date)
                                                sFormattedFieldCodeData = dateValue.ToShortDateString

                                            Case AlmeVo.Enums.DateModifiers.LongDate
                                                Dim dateValue As Date = CType(AlmeVo.xNullFunctions.dNull(pMiscellaneousDataRow.Item(sSuggestedFieldName), 0, True), Date)
                                                sFormattedFieldCodeData = dateValue.ToLongDateString

                                            Case AlmeVo.Enums.DateModifiers.ShortTime
                                                Dim dateValue As Date = CType(AlmeVo.xNullFunctions.dNull(pMiscellaneousDataRow.Item(sSuggestedFieldName), 0, True), Date)
                                                sFormattedFieldCodeData = dateValue.ToShortTimeString
                                        End Select

                                    Else
                                        ' Custom fields read their column directly. If that column
                                        ' is missing, the DataRow indexer throws, and the
                                        ' per-recipient catch skips the whole recipient.
                                        If FieldCode.IsCustomField = True Then
                                            Dim pColumnName As String = cleanFieldCode

                                            Select Case FieldCode.CFDataType
                                                Case AlmeVo.Enums.CustomFieldTypes.cbByte
                                                    sFormattedFieldCodeData = xNullFunctions.bNull(pMiscellaneousDataRow(pColumnName), 0, True).ToString
                                                Case AlmeVo.Enums.CustomFieldTypes.cbDate
                                                    Dim pDate As Date = CType(xNullFunctions.dNull(pMiscellaneousDataRow(pColumnName), 0, True), DateTime)
                                                    ' Dates before 1 January 1900 print as empty text
                                                    ' instead of a date.
                                                    If pDate < New DateTime(1900, 1, 1) Then
                                                        sFormattedFieldCodeData = ""
                                                    Else
                                                        sFormattedFieldCodeData = pDate.ToShortDateString
                                                    End If
                                                Case AlmeVo.Enums.CustomFieldTypes.cbInteger
                                                    sFormattedFieldCodeData = xNullFunctions.iNull(pMiscellaneousDataRow(pColumnName), 0, True).ToString
                                                Case AlmeVo.Enums.CustomFieldTypes.cbString
                                                    sFormattedFieldCodeData = xNullFunctions.sNull(pMiscellaneousDataRow(pColumnName), 0, True).ToString
                                                Case AlmeVo.Enums.CustomFieldTypes.cbTime
                                                    Dim pTime As Date = CType(xNullFunctions.dNull(pMiscellaneousDataRow(pColumnName), 0, True), Date)
                                                    sFormattedFieldCodeData = pTime.ToShortTimeString
                                                Case Else
                                                    sFormattedFieldCodeData = xNullFunctions.sNull(pMiscellaneousDataRow(pColumnName), 0, True).ToString
                                            End Select


                                        Else
                                            'this has created some issues with the vendor-specific field codes loaded directly by the vendor print engine.
                                            'So, the dynamic field codes sent into this method are used to pull in those fields.
                                            For Each recipientField As CustomFieldCode In listDynamicFieldCodes
                                                ' Matched without brackets and without regard to
                                                ' case; the first match wins, and its CurrentValue
                                                ' is used as is.
                                                If recipientField.Code.Replace("[", "").Replace("]", "").ToLower = cleanFieldCode.ToLower Then
                                                    sFormattedFieldCodeData = recipientField.CurrentValue
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If

                                    ' Non-custom codes with an ID are looked up by their marked
                                    ' form, so "[City]" with ID 12 is replaced as "[City\v
                                    ' fc:12\v0]". Custom codes and ID 0 use Code unchanged.
                                    If FieldCode.ID <> 0 And FieldCode.IsCustomField = False Then
                                        sReplacementCode = "[" & cleanFieldCode & "\v fc:" & FieldCode.ID & "\v0]"
                                    End If

                                    ' The value passes through
                                    ' CleanedAndParameterizedFieldCodeData before insertion, and
                                    ' every occurrence of the placeholder is replaced.
                                    sRTF = sRTF.Replace(sReplacementCode, CleanedAndParameterizedFieldCodeData(sFormattedFieldCodeData, FieldCode))
                                End If
                            Next

                            ' The temp file's path is handed to the PrintDocument before the RTF
                            ' is written, so the document refers to the file the finished text is
                            ' written into.
                            Dim ts As New TempFileHandler

                            Dim pContact As New Contact(New ConnectionParameters(Globals.DT.ConnectionString,
                                                                                 Globals.DT.URL,
                                                                                 Globals.DT.ConnectionType,
                                                                                 gUsr))
                            pContact.Address1 = recipient.Address.Address1
                            pContact.Address2 = recipient.Address.Address2
                            pContact.City = recipient.Address.City
                            pContact.Country = recipient.Address.Country
                            pContact.DisplayName = recipient.Recipient
                            pContact.State = recipient.Address.State
                            pContact.ZipCode = recipient.Address.Zip
                            pContact.ContactID = recipient.RecipientID

                            ' False because this output is RTF, not PDF.
                            Dim pDocument As New PrintDocument(recipient.RecipientType,
                                                               recipient.Recipient,
                                                               recipient.Address,
                                                               recipient.RecipientID,
                                                               recipient.DeliveryMethod,
                                                               pNewsletterJobItem,
                                                               ts.FullPath,
                                                               pContact,
                                                               False)

                            Try
                                ' The file is written before the document is added, so a failed
                                ' write skips the add as well.
                                ts.TryCreateFile(sRTF)

                                mDocuments.Add(pDocument)

                            Catch ex As Exception

                                Dim perror As New ErrorReporting.PrintErrors
                                ' Write failures are logged with the temp path, then shown in a
                                ' modal message box; the loop then continues with the next
                                ' recipient.
                                perror.LogPrintError(AlmeVo.Enums.ObjectTypes.Newsletter, -1, ErrorReporting.Enums.PrintingErrors.writeFailure, "Path: " & ts.FullPath & " Error: " & vbNewLine & ex.ToString, ex.StackTrace, gUsr.RefID, Globals.DT)
                                MsgBox("Path: " & " " & ts.FullPath & vbNewLine & vbNewLine & "Error: " & " " & ex.Message)


                            End Try

                        End If
                    End If

                Catch ex As Exception

                    ' Catches per-recipient failures such as image bytes that cannot be decoded or
                    ' a missing custom column. They are logged, and that recipient gets no
                    ' document.
                    Dim perror As New ErrorReporting.PrintErrors
                    perror.LogPrintError(AlmeVo.Enums.ObjectTypes.Newsletter, -1, ErrorReporting.Enums.PrintingErrors.writeFailure, ex.ToString, ex.StackTrace, gUsr.RefID, Globals.DT)

                End Try
            Next

        Catch ex As Exception

            ' Only failures outside the loop return False; documents built before the failure
            ' remain in mDocuments.
            Dim perror As New ErrorReporting.PrintErrors
            perror.LogPrintError(AlmeVo.Enums.ObjectTypes.Newsletter, -1, ErrorReporting.Enums.PrintingErrors.writeFailure, ex.ToString, ex.StackTrace, gUsr.RefID, Globals.DT)
            Return False

        End Try

        ' True even when some or all recipients were skipped, so a caller that needs every
        ' recipient covered must compare the mDocuments count with masterRecipients.
        Return True

    End Function

#End Region

End Class
