' Archives printed PDFs, merges PDFs, shows HTML send reports and sends email with attachments
' over SMTP. Email sending takes its sender, subject, body, copy and reply-to values from a
' per-type setting, unless the caller passes an override. That setting is looked up in the local
' email configuration first and in the global configuration as a fallback. Both configurations are
' loaded from the database on first use and cached in module fields until replaced through the Set
' methods. The report methods take a list of print results and render a success table and a
' failure table into one HTML page, shown in a report viewer form. Database access goes through
' the shared Globals.DT object.
Imports System.IO
Imports System.Net.Mail
Imports Common_Objects.PrintDocument
Imports EmailFactory.Email.Setting
Imports SharedObjects


Public Module Functions
    ''' <summary>
    ''' Holds the current user's own address for settings that send as the user.
    ''' GetLocalEmailAddress fills it on the first such lookup.
    ''' </summary>
    Private mCurUsersEmailAddress As String = ""
    ''' <summary>
    ''' Set once the user's address has been queried, even when the query returned nothing, so the
    ''' lookup runs at most once per process. Nothing shown resets it.
    ''' </summary>
    Private bUsersEmailAddressSet As Boolean = False

    Public Enum GradientTypes
        Delinquency = 0
        Architectural = 1
        Maintenance = 2
        Violations = 3
    End Enum

    Public gGradientUpperLeftColor As Color = Color.White
    Public gGradientLowerRightColor As Color = Color.FromArgb(74, 102, 153)

    Public Sub PaintGradient(rect As Drawing.Rectangle, ByRef e As PaintEventArgs)
    End Sub

    ''' <summary>
    ''' Cached configurations, with the local one taking precedence per setting type. Each stays
    ''' Nothing until its loader function or its Set method runs.
    ''' </summary>
    Private mLocalEmailSetting As EmailFactory.Email = Nothing
    Private mGlobalEmailSetting As EmailFactory.Email = Nothing
    ''' <summary>
    ''' Created on the first archive save by GetArchiveOption and kept for later calls.
    ''' </summary>
    Private mArcOptions As Common_Objects.ArchiveOptions = Nothing

    Private Sub GetArchiveOption()
        mArcOptions = New Common_Objects.ArchiveOptions(True)
    End Sub

    ''' <summary>
    ''' Reports whether the given Word instance is usable. Reading Documents.Count makes a round
    ''' trip to Word, so a closed or unresponsive instance raises a COMException and yields False.
    ''' With countDocs False the result is True whenever that call succeeds, even with no document
    ''' open; with countDocs True at least one document must be open.
    ''' </summary>
    Function IsDocumentOpen(ByRef wordInstance As Microsoft.Office.Interop.Word.Application, Optional countDocs As Boolean = True) As Boolean
        If wordInstance Is Nothing Then
            Return False
        Else
            Try
                'word must be ready and have at least one document open
                Dim docCount As Integer = wordInstance.Documents.Count
                Return IIf(countDocs, docCount > 0, True)
            Catch ex As System.Runtime.InteropServices.COMException
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Reads the file at DocPath &amp; DocFilename into memory and saves it as a new
    ''' printed-document record, returning the new ID through pDocID. The two parts are joined with
    ''' no separator, so DocPath must end with one: "C:\out\" and "A.pdf" give "C:\out\A.pdf".
    ''' Returns False with eMsg set when the file is missing, cannot be read even through a copy, or
    ''' Save fails. pDocID changes only on success.
    ''' </summary>
    Public Function SaveDocToArchive(ByVal DocPath As String, ByVal DocFilename As String, ByVal RecipientID As Integer, ByVal RecipientType As AlmeVo.Enums.ObjectTypes, ByVal RefID As Integer, ByVal RefType As AlmeVo.Enums.ObjectTypes, ByVal TemplateID As Integer, ByRef pDocID As Integer, ByRef eMsg As String) As Boolean

        Dim bin() As Byte = Nothing

        If File.Exists(DocPath & DocFilename) Then
            ' Archive options are created lazily on the first call and then reused.
            If mArcOptions Is Nothing Then
                GetArchiveOption()
            End If

            'Need to load the document into a byte array first then to the archive
            Try
                Dim fs As New FileStream(DocPath & DocFilename, FileMode.Open, FileAccess.Read)
                ' ReDim takes the upper bound, so a 1,000-byte file gives indexes 0 to 999.
                ReDim bin(fs.Length - 1)
                fs.Read(bin, 0, fs.Length)
                fs.Flush()
                fs.Close()
                fs.Dispose()
            Catch ex As Exception
                'Unable to open the file so copy the file and then try to open the copy..
                Dim pe As New ErrorReporting.PrintErrors
                ' Logged under -500 so it can be told apart from the -600 entry that is written if
                ' the copy also fails.
                pe.LogPrintError(AlmeVo.Enums.ObjectTypes.Misc, -500, ErrorReporting.Enums.PrintingErrors.MergeErrors, ex.ToString, ex.StackTrace, SharedObjects.Globals.gUsr.RefID, Globals.DT)
                Try
                    ' The copy sits beside the original under a fixed name and is deleted once it
                    ' has been read.
                    Dim sTempFile As String = DocPath & "tmp.pdf"
                    File.Copy(DocPath & DocFilename, sTempFile)
                    Dim fs As New FileStream(sTempFile, FileMode.Open, FileAccess.Read)
                    ReDim bin(fs.Length - 1)
                    fs.Read(bin, 0, fs.Length)
                    fs.Flush()
                    fs.Close()
                    fs.Dispose()
                    File.Delete(sTempFile)
                Catch ex1 As Exception
                    pe.LogPrintError(AlmeVo.Enums.ObjectTypes.Misc, -600, ErrorReporting.Enums.PrintingErrors.MergeErrors, ex1.ToString, ex1.StackTrace, SharedObjects.Globals.gUsr.RefID, Globals.DT)
                    ' Only the second failure reaches the caller; the first one is recorded in the
                    ' log only.
                    eMsg = ex1.ToString
                    Return False
                End Try
            End Try

            ' The record is flagged as a PDF and as a first print, whatever the file's extension.
            Dim pd As New Common_Objects.PrintedDocument

            pd.Bin = bin
            pd.RecipientID = RecipientID
            pd.RecipientType = RecipientType
            pd.RefID = RefID
            pd.RefType = RefType
            pd.TemplateID = TemplateID
            pd.IsPDF = True
            pd.IsReprint = False
            ' PDocID is read only after a successful Save. A failed Save leaves eMsg to describe
            ' the problem.
            If pd.Save(eMsg) Then
                pDocID = pd.PDocID
                Return True
            Else
                pd = Nothing
                Return False
            End If
        Else
            ' A missing file sets eMsg only; the shared False at the end of the function is then
            ' returned.
            eMsg = "Document not found: " & DocPath & DocFilename
        End If

        Return False

    End Function

    ''' <summary>
    ''' Builds and shows an HTML report for one letter template. It has a header with the title and
    ''' today's date, a table of successful deliveries, a table of failures with reasons and an
    ''' optional note. Each result gives one row per entry in Addresses, or one row using Address
    ''' when that list is Nothing or empty. An empty list gives a blank template name and [NONE] in
    ''' both sections.
    ''' </summary>
    Public Sub RunSendLetterReport(ByVal listResults As List(Of PrintResult), ByVal note As String, Optional showModal As Boolean = False)

        Dim html As String = ""
        Dim bHasSuccess As Boolean = False
        Dim bHasFailure As Boolean = False

        Dim iCount As Integer = 0
        Dim sTemplateName As String = ""

        ' Only finds out which sections are needed, and stops once both kinds have been seen. The
        ' template shown is the one on the last result examined: for [success A, failure B,
        ' success C] the loop stops at B and B's template name is used.
        For Each pr As PrintResult In listResults
            sTemplateName = pr.TemplateName
            If pr.Success Then
                bHasSuccess = True
            Else
                bHasFailure = True
            End If
            If bHasSuccess And bHasFailure Then
                Exit For
            End If
        Next

        html = html & "<html>" & vbCrLf
        html = html & "<body style=""font-family:Arial; "">" & vbCrLf

        html = html & "  <table border=""0"" width=""100%"" style=""font-size:9pt;"" cellspacing=""0"">" & vbCrLf
        html = html & "    <tr>" & vbCrLf
        html = html & "      <td colspan=""5"" align=""center"" style=""font-size:14pt;"">" & vbCrLf
        html = html & "        " & "Send Letter Report" & "</td>" & vbCrLf
        html = html & "    </tr>" & vbCrLf
        html = html & "    <tr>" & vbCrLf
        html = html & "      <td colspan=""5"" align=""center"">" & vbCrLf
        ' Today() is turned into text with the current culture's date format.
        html = html & "        " & Today() & "</td>" & vbCrLf
        html = html & "    </tr>" & vbCrLf
        html = html & "    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf
        html = html & "    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf
        html = html & "    <tr><td colspan=""5"">Template:&nbsp;&nbsp;" & sTemplateName & "<br /><br /></td></tr>" & vbCrLf
        html = html & "    <tr>" & vbCrLf
        html = html & "      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; font-style:bold;"">" & vbCrLf
        html = html & "        This letter was sent successfully to the following recipients:&nbsp;&nbsp;</td>" & vbCrLf
        html = html & "    </tr>" & vbCrLf
        html = html & "    <tr>" & vbCrLf
        html = html & "      <td nowrap valign=""top"" colspan=""4"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf

        If bHasSuccess Then
            html = html & "        <table cellpadding=""3"" border=""0"" style=""font-size:9pt;"" cellspacing=""0"">" & vbCrLf
            html = html & "          <tr>" & vbCrLf
            html = html & "              <td nowrap><u>Delivery Method</u></td>" & vbCrLf
            html = html & "              <td><u>Recipient</u></td>" & vbCrLf
            html = html & "              <td><u>Address</u></td>" & vbCrLf
            html = html & "          </tr>" & vbCrLf
            ' Shading alternates on a running counter across all addresses of all results: rows 1,
            ' 3 and 5 are AliceBlue, rows 2 and 4 White.
            iCount = 0

            For Each pr In listResults
                If pr.Success Then
                    If pr.Addresses IsNot Nothing AndAlso pr.Addresses.Count > 0 Then
                        For Each sAddr As String In pr.Addresses

                            iCount += 1
                            html = html & "          <tr style=""background-color:" & IIf(iCount Mod 2 = 1, "AliceBlue", "White") & """>" & vbCrLf
                            ' The "(via printer)" suffix appears only when the method is
                            ' PDFtoEmail or Brisk, a third-party printer was used and a printer
                            ' name is present. For example, PDFtoEmail through printer "P1" shows
                            ' "PDFtoEmail (via P1)". Failure rows never get this suffix.
                            html = html & "              <td>" & pr.DeliveryMethod.ToString & IIf((pr.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.PDFtoEmail Or pr.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.Brisk) And pr.Used3rdPartyPrinter And pr.PrinterName <> "", " (via " & pr.PrinterName & ")", "") & "</td>" & vbCrLf
                            html = html & "              <td nowrap>" & pr.Recipient & "</td>" & vbCrLf
                            html = html & "              <td nowrap>" & sAddr & "</td>" & vbCrLf
                            html = html & "          </tr>" & vbCrLf
                        Next
                    Else
                        iCount += 1
                        html = html & "          <tr style=""background-color:" & IIf(iCount Mod 2 = 1, "AliceBlue", "White") & """>" & vbCrLf
                        html = html & "              <td>" & pr.DeliveryMethod.ToString & IIf((pr.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.PDFtoEmail Or pr.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.Brisk) And pr.Used3rdPartyPrinter And pr.PrinterName <> "", " (via " & pr.PrinterName & ")", "") & "</td>" & vbCrLf
                        html = html & "              <td nowrap>" & pr.Recipient & "</td>" & vbCrLf
                        html = html & "              <td nowrap>" & pr.Address & "</td>" & vbCrLf
                        html = html & "          </tr>" & vbCrLf
                    End If
                End If
            Next

            html = html & "        </table>" & vbCrLf
        Else
            ' [NONE] takes the place of the inner table, and the outer cell is closed below in
            ' both cases.
            html = html & "[NONE]"
        End If

        html = html & "        </td>" & vbCrLf
        html = html & "    </tr>" & vbCrLf

        html = html & "    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf
        html = html & "    <tr>" & vbCrLf
        html = html & "      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; font-style:bold;"">" & vbCrLf
        html = html & "        Letters to the following recipients failed:&nbsp;&nbsp;</td>" & vbCrLf
        html = html & "    </tr>" & vbCrLf
        html = html & "    <tr>" & vbCrLf
        html = html & "      <td nowrap valign=""top"" colspan=""4"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf

        If bHasFailure Then

            html = html & "        <table cellpadding=""3"" border=""0"" style=""font-size:9pt;"" cellspacing=""0"">" & vbCrLf
            html = html & "          <tr>" & vbCrLf
            html = html & "              <td nowrap><u>Delivery Method</u></td>" & vbCrLf
            html = html & "              <td><u>Recipient</u></td>" & vbCrLf
            html = html & "              <td><u>Address</u></td>" & vbCrLf
            html = html & "              <td><u>Reason for Failure</u></td>" & vbCrLf
            html = html & "          </tr>" & vbCrLf
            ' The counter restarts, so the first failure row is AliceBlue again.
            iCount = 0
            For Each pr In listResults
                If pr.Success = False Then
                    If pr.Addresses IsNot Nothing AndAlso pr.Addresses.Count > 0 Then
                        For Each sAddr As String In pr.Addresses
                            iCount += 1
                            html = html & "          <tr style=""background-color:" & IIf(iCount Mod 2 = 1, "AliceBlue", "White") & """>" & vbCrLf
                            html = html & "              <td>" & pr.DeliveryMethod.ToString & "</td>" & vbCrLf
                            html = html & "              <td nowrap>" & pr.Recipient & "</td>" & vbCrLf
                            html = html & "              <td nowrap>" & sAddr & "</td>" & vbCrLf
                            html = html & "              <td>" & pr.FailureReason & "</td>" & vbCrLf
                            html = html & "          </tr>" & vbCrLf
                        Next
                    Else
                        iCount += 1
                        html = html & "          <tr style=""background-color:" & IIf(iCount Mod 2 = 1, "AliceBlue", "White") & """>" & vbCrLf
                        html = html & "              <td>" & pr.DeliveryMethod.ToString & "</td>" & vbCrLf
                        html = html & "              <td nowrap>" & pr.Recipient & "</td>" & vbCrLf
                        html = html & "              <td nowrap>" & pr.Address & "</td>" & vbCrLf
                        html = html & "              <td>" & pr.FailureReason & "</td>" & vbCrLf
                        html = html & "          </tr>" & vbCrLf
                    End If
                End If
            Next
            html = html & "        </table>" & vbCrLf
        Else
            html = html & "[NONE]"
        End If

        html = html & "        </td>" & vbCrLf
        html = html & "    </tr>" & vbCrLf

        ' The note is inserted as given, so any HTML it contains is rendered as markup.
        If note <> "" Then
            html = html & "    <tr>" & vbCrLf
            html = html & "        <td colspan=""5"">" & vbCrLf
            html = html & "            <br />" & vbCrLf
            html = html & "            <b>NOTE:</b><br />" & vbCrLf
            html = html & "            " & note & vbCrLf
            html = html & "        </td>" & vbCrLf
            html = html & "    </tr>" & vbCrLf
        End If

        html = html & "  </table>" & vbCrLf
        html = html & "</body>" & vbCrLf
        html = html & "</html>" & vbCrLf

        Dim rv As New Reports.frmReportViewer(html, AlmeVo.Enums.ReportTypes.LatterSendReportByLetter)
        ' A modal viewer blocks until it is closed. Otherwise the form is shown and DoEvents lets
        ' it paint before control returns to the caller.
        If showModal Then
            rv.ShowDialog()
        Else
            rv.Show()
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Bulk form of RunSendLetterReport. The heading comes from Title, no single template line is
    ''' printed, and every row has its own Template column because results can come from several
    ''' templates. The flag scan, the expansion of Addresses and the [NONE] handling work as in the
    ''' single-template report.
    ''' </summary>
    Public Sub RunSendLetterReportBulkPrint(ByVal listResults As List(Of PrintResult), ByVal TemplateName As String, ByVal note As String, ByVal Title As String, Optional showModal As Boolean = False)

        Dim html As String = ""
        Dim bHasSuccess As Boolean = False
        Dim bHasFailure As Boolean = False
        Dim iCount As Integer = 0
        Dim iFailCount As Integer = 0

        ' Exits early once both flags are set. Unlike the single-template report, this scan takes
        ' no template name.
        For Each pr As PrintResult In listResults
            If pr.Success Then
                bHasSuccess = True
            Else
                bHasFailure = True
            End If
            If bHasSuccess And bHasFailure Then
                Exit For
            End If
        Next

        html = html & "<html>" & vbCrLf
        html = html & "<body style=""font-family:Arial; "">" & vbCrLf

        html = html & "  <table border=""0"" width=""100%"" style=""font-size:9pt;"" cellspacing=""0"">" & vbCrLf
        html = html & "    <tr>" & vbCrLf
        html = html & "      <td colspan=""5"" align=""center"" style=""font-size:14pt;"">" & vbCrLf
        html = html & "        " & Title & "</td>" & vbCrLf
        html = html & "    </tr>" & vbCrLf
        html = html & "    <tr>" & vbCrLf
        html = html & "      <td colspan=""5"" align=""center"">" & vbCrLf
        html = html & "        " & Today() & "</td>" & vbCrLf
        html = html & "    </tr>" & vbCrLf

        html = html & "    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf
        html = html & "    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf

        html = html & "    <tr>" & vbCrLf
        html = html & "      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; font-style:bold;"">" & vbCrLf
        html = html & "        Letters were sent successfully to the following recipients:&nbsp;&nbsp;</td>" & vbCrLf
        html = html & "    </tr>" & vbCrLf
        html = html & "    <tr>" & vbCrLf
        html = html & "      <td nowrap valign=""top"" colspan=""4"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf

        If bHasSuccess Then

            html = html & "        <table cellpadding=""3"" border=""0"" style=""font-size:9pt;"" cellspacing=""0"">" & vbCrLf
            html = html & "          <tr>" & vbCrLf
            html = html & "              <td nowrap><u>Delivery Method</u></td>" & vbCrLf
            html = html & "              <td><u>Recipient</u></td>" & vbCrLf
            html = html & "              <td><u>Address</u></td>" & vbCrLf
            html = html & "              <td><u>Template</u></td>" & vbCrLf
            html = html & "          </tr>" & vbCrLf
            ' Success rows shade by iCount, starting with AliceBlue.
            iCount = 0
            For Each pr In listResults
                If pr.Success Then
                    If pr.Addresses IsNot Nothing AndAlso pr.Addresses.Count > 0 Then
                        For Each sAddr As String In pr.Addresses
                            iCount += 1
                            html = html & "          <tr style=""background-color:" & IIf(iCount Mod 2 = 1, "AliceBlue", "White") & """>" & vbCrLf
                            html = html & "              <td>" & pr.DeliveryMethod.ToString & IIf((pr.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.PDFtoEmail Or pr.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.Brisk) And pr.Used3rdPartyPrinter And pr.PrinterName <> "", " (via " & pr.PrinterName & ")", "") & "</td>" & vbCrLf
                            html = html & "              <td nowrap>" & pr.Recipient & "</td>" & vbCrLf
                            html = html & "              <td nowrap>" & sAddr & "</td>" & vbCrLf
                            html = html & "              <td nowrap>" & pr.TemplateName & "</td>" & vbCrLf
                            html = html & "          </tr>" & vbCrLf
                        Next
                    Else
                        iCount += 1
                        html = html & "          <tr style=""background-color:" & IIf(iCount Mod 2 = 1, "AliceBlue", "White") & """>" & vbCrLf
                        html = html & "              <td>" & pr.DeliveryMethod.ToString & IIf((pr.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.PDFtoEmail Or pr.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.Brisk) And pr.Used3rdPartyPrinter And pr.PrinterName <> "", " (via " & pr.PrinterName & ")", "") & "</td>" & vbCrLf
                        html = html & "              <td nowrap>" & pr.Recipient & "</td>" & vbCrLf
                        html = html & "              <td nowrap>" & pr.Address & "</td>" & vbCrLf
                        html = html & "              <td nowrap>" & pr.TemplateName & "</td>" & vbCrLf
                        html = html & "          </tr>" & vbCrLf
                    End If
                End If
            Next

            html = html & "        </table>" & vbCrLf
        Else
            html = html & "[NONE]"
        End If

        html = html & "        </td>" & vbCrLf
        html = html & "    </tr>" & vbCrLf

        html = html & "    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf
        html = html & "    <tr>" & vbCrLf
        html = html & "      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; font-style:bold;"">" & vbCrLf
        html = html & "        Letters to the following recipients failed:&nbsp;&nbsp;</td>" & vbCrLf
        html = html & "    </tr>" & vbCrLf
        html = html & "    <tr>" & vbCrLf
        html = html & "      <td nowrap valign=""top"" colspan=""4"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf

        If bHasFailure Then

            html = html & "        <table cellpadding=""3"" border=""0"" style=""font-size:9pt;"" cellspacing=""0"">" & vbCrLf
            html = html & "          <tr>" & vbCrLf
            html = html & "              <td nowrap><u>Delivery Method</u></td>" & vbCrLf
            html = html & "              <td><u>Recipient</u></td>" & vbCrLf
            html = html & "              <td><u>Address</u></td>" & vbCrLf
            html = html & "              <td><u>Template</u></td>" & vbCrLf
            html = html & "              <td><u>Reason for Failure</u></td>" & vbCrLf
            html = html & "          </tr>" & vbCrLf
            iCount = 0
            For Each pr In listResults
                If pr.Success = False Then
                    If pr.Addresses IsNot Nothing AndAlso pr.Addresses.Count > 0 Then
                        For Each sAddr As String In pr.Addresses
                            ' Failure rows shade by their own counter, iFailCount, which starts at
                            ' 0 and serves only this table, so the first failure row is AliceBlue.
                            iFailCount += 1
                            html = html & "          <tr style=""background-color:" & IIf(iFailCount Mod 2 = 1, "AliceBlue", "White") & """>" & vbCrLf
                            html = html & "              <td>" & pr.DeliveryMethod.ToString & "</td>" & vbCrLf
                            html = html & "              <td nowrap>" & pr.Recipient & "</td>" & vbCrLf
                            html = html & "              <td nowrap>" & sAddr & "</td>" & vbCrLf
                            html = html & "              <td nowrap>" & pr.TemplateName & "</td>" & vbCrLf
                            html = html & "              <td>" & pr.FailureReason & "</td>" & vbCrLf
                            html = html & "          </tr>" & vbCrLf
                        Next
                    Else
                        iFailCount += 1
                        html = html & "          <tr style=""background-color:" & IIf(iFailCount Mod 2 = 1, "AliceBlue", "White") & """>" & vbCrLf
                        html = html & "              <td>" & pr.DeliveryMethod.ToString & "</td>" & vbCrLf
                        html = html & "              <td nowrap>" & pr.Recipient & "</td>" & vbCrLf
                        html = html & "              <td nowrap>" & pr.Address & "</td>" & vbCrLf
                        html = html & "              <td nowrap>" & pr.TemplateName & "</td>" & vbCrLf
                        html = html & "              <td>" & pr.FailureReason & "</td>" & vbCrLf
                        html = html & "          </tr>" & vbCrLf
                    End If
                End If
            Next

            html = html & "        </table>" & vbCrLf
        Else
            html = html & "[NONE]"
        End If

        html = html & "        </td>" & vbCrLf
        html = html & "    </tr>" & vbCrLf

        ' The note and the viewer are handled exactly as in the single-template report.
        If note <> "" Then
            html = html & "    <tr>" & vbCrLf
            html = html & "        <td colspan=""5"">" & vbCrLf
            html = html & "            <br />" & vbCrLf
            html = html & "            <b>NOTE:</b><br />" & vbCrLf
            html = html & "            " & note & vbCrLf
            html = html & "        </td>" & vbCrLf
            html = html & "    </tr>" & vbCrLf
        End If

        html = html & "  </table>" & vbCrLf
        html = html & "</body>" & vbCrLf
        html = html & "</html>" & vbCrLf

        Dim rv As New Reports.frmReportViewer(html, AlmeVo.Enums.ReportTypes.LatterSendReportByLetter)
        If showModal Then
            rv.ShowDialog()
        Else
            rv.Show()
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Combines the PDFs of the selected documents into one file in the user's temp folder and
    ''' returns its path, or "" if any step throws. Only PDFtoEmail and Brisk documents are included
    ''' unless bMergeAll is True. Pages follow list order, and progress goes to cppe after each
    ''' merged file.
    ''' </summary>
    Public Function MergePDFFiles(ByRef documents As List(Of PrintDocument), ByVal bMergeAll As Boolean, ByRef cppe As PrintEngine) As String
        Dim strReturnPath As String = ""
        Try
            Dim pdoc As EO.Pdf.PdfDocument = Nothing
            Dim bFirst As Boolean = True
            ' A new GUID on every call keeps repeated merges from writing over each other's
            ' output.
            Dim sPath As String = Globals.gUserSettingsPath & "\temp\" & Guid.NewGuid.ToString & ".pdf"
            ' The path is returned even when no document qualifies, in which case nothing is
            ' saved. A non-empty result on its own therefore does not prove that the file exists.
            strReturnPath = sPath
            Dim iCount As Integer = 0

            For Each ppf In documents
                If ppf.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.PDFtoEmail Or ppf.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.Brisk Or bMergeAll Then
                    If bFirst Then
                        bFirst = False
                        ' The first qualifying file becomes the running document, and each later
                        ' one is merged onto its end.
                        pdoc = New EO.Pdf.PdfDocument(ppf.FilePathPDF)
                    Else
                        pdoc = EO.Pdf.PdfDocument.Merge(New EO.Pdf.PdfDocument() {pdoc, New EO.Pdf.PdfDocument(ppf.FilePathPDF)})
                    End If
                    ' The merged document is saved after every step. The file at sPath always
                    ' holds the documents merged so far. On an exception, an empty path is
                    ' returned instead.
                    pdoc.Save(sPath)
                    iCount += 1
                    ' Progress divides the merged count by the full list count, skipped documents
                    ' included. The 3rd merged file of 4 reports 300 / 4 = 75; when some documents
                    ' are skipped, the last value stays below 100.
                    cppe.UpdateDocumentMerge((iCount * 100) / documents.Count, "Merging document " & iCount & " of " & documents.Count)

                    ' Each step also writes a line to the print error log through LogItem.
                    LogItem("Merged " & iCount & IIf(iCount = 1, " item", " items"), "")
                End If
            Next
        Catch ex As Exception
            LogItem(ex.Message, ex.StackTrace)
            ' Clearing the path tells the caller the merge failed. A partial file saved by earlier
            ' steps can still remain at the generated path.
            strReturnPath = ""
        End Try

        Return strReturnPath
    End Function

    ''' <summary>
    ''' Writes one row through the CreatePrintErrorLog stored procedure, with fixed reference
    ''' values, the current user's ID and blank machine fields. Every exception is swallowed, so
    ''' logging cannot abort the merge that calls it.
    ''' </summary>
    Private Sub LogItem(ByVal entry As String, ByVal stacktrace As String)
        'write entry to print_error_log
        Try
            Dim params() As OleDb.OleDbParameter = New OleDb.OleDbParameter() {
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, CType(5, AlmeVo.Enums.ObjectTypes), "@RefType", ParameterDirection.Input, Nothing),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, -1, "@RefID", ParameterDirection.Input, Nothing),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, -1, "@ErrorType", ParameterDirection.Input, Nothing),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, entry, "@ErrorMessage", ParameterDirection.Input, Nothing),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, stacktrace, "@StackTrace", ParameterDirection.Input, Nothing),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, Nothing),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, "", "@MachineName", ParameterDirection.Input, Nothing),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, "", "@MachineUser", ParameterDirection.Input, Nothing)}
            Globals.DT.ExecuteSP("[CreatePrintErrorLog]", params, "")
        Catch ex As Exception
            'super stealth
        End Try
    End Sub

    ''' <summary>
    ''' Maps a recipient to the record that owns it and returns that ID, setting ItemType to match.
    ''' A homeowner contact maps to a linked, non-deleted unit account, or to 0 when the query
    ''' fails. Managers and vendors map to themselves. Any other recipient type returns 0 and leaves
    ''' ItemType as the caller passed it.
    ''' </summary>
    Public Function GetItemIDFromRecipientID(ByVal RecipientID As Integer, ByVal RecipientType As AlmeVo.Enums.UserTypes, ByRef ItemType As AlmeVo.Enums.ObjectTypes) As Integer
        Dim erMsg As String = ""
        Dim ItemID As Integer = 0
        Dim sSQL As String = ""

        Select Case RecipientType
            Case AlmeVo.Enums.UserTypes.Homeowner
                ItemType = AlmeVo.Enums.ObjectTypes.Homeowner
                ' TOP 1 has no ORDER BY, so a contact linked to several accounts gets whichever
                ' matching row the database returns first.
                sSQL = "SELECT TOP 1 UnitAccountID FROM LinkContactToUnitAccount WHERE ContactID = " & AlmeVo.xNullFunctions.iNull(RecipientID, 1, True) & " AND IsDeleted = 0"
                If Not Globals.DT.SelectScalarInteger(sSQL, ItemID, erMsg) Then
                    ItemID = 0
                End If

            Case AlmeVo.Enums.UserTypes.Manager
                ItemType = AlmeVo.Enums.ObjectTypes.Manager
                ItemID = RecipientID

            Case AlmeVo.Enums.UserTypes.Vendor
                ItemType = AlmeVo.Enums.ObjectTypes.Vendor
                ItemID = RecipientID
        End Select
        Return ItemID
    End Function

    ''' <summary>
    ''' Fills the ByRef outputs from the GetLetterEmailParameters procedure. Each returned row
    ''' overwrites the previous values, so the last row wins. If the query fails or returns no rows,
    ''' the outputs keep whatever the caller passed in.
    ''' </summary>
    Public Sub GetEmailParameters(ByVal RecipientType As AlmeVo.Enums.ObjectTypes, ByVal RecipientID As Integer, ByVal ClientID As Integer, ByVal GroupID As Integer, ByRef RecipientEmail As String, ByRef ManagerName As String, ByRef ManagerEmail As String, ByRef RecipientName As String, ByRef ClientName As String)
        Dim ds As New DataSet
        Dim er As String = ""
        Dim sSQL As String = ""
        sSQL = "EXEC GetLetterEmailParameters " &
            AlmeVo.xNullFunctions.iNull(RecipientType, 1, True) & ", " &
            AlmeVo.xNullFunctions.iNull(RecipientID, 1, True) & ", " &
            AlmeVo.xNullFunctions.iNull(ClientID, 1, True) & ", " &
            AlmeVo.xNullFunctions.iNull(GroupID, 1, True)
        If Globals.DT.SelectFill(sSQL, "EP", ds, er) Then

            For Each dr As DataRow In ds.Tables("EP").Rows
                RecipientEmail = AlmeVo.xNullFunctions.sNull(dr.Item("RecipientEmail"), 0, True)
                RecipientName = AlmeVo.xNullFunctions.sNull(dr.Item("RecipientName"), 0, True)
                ClientName = AlmeVo.xNullFunctions.sNull(dr.Item("ClientName"), 0, True)
                ManagerName = AlmeVo.xNullFunctions.sNull(dr.Item("ManagerName"), 0, True)
                ManagerEmail = AlmeVo.xNullFunctions.sNull(dr.Item("ManagerEmail"), 0, True)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Same contract as GetEmailParameters, but the values come from the
    ''' GetDelinquencyLetterEmailParameters procedure.
    ''' </summary>
    Public Sub GetDelinquencyEmailParameters(ByVal RecipientType As AlmeVo.Enums.ObjectTypes, ByVal RecipientID As Integer, ByVal ClientID As Integer, ByVal GroupID As Integer, ByRef RecipientEmail As String, ByRef ManagerName As String, ByRef ManagerEmail As String, ByRef RecipientName As String, ByRef ClientName As String)
        Dim ds As New DataSet
        Dim er As String = ""
        Dim sSQL As String = ""
        sSQL = "EXEC GetDelinquencyLetterEmailParameters " &
            AlmeVo.xNullFunctions.iNull(RecipientType, 1, True) & ", " &
            AlmeVo.xNullFunctions.iNull(RecipientID, 1, True) & ", " &
            AlmeVo.xNullFunctions.iNull(ClientID, 1, True) & ", " &
            AlmeVo.xNullFunctions.iNull(GroupID, 1, True)
        If Globals.DT.SelectFill(sSQL, "EP", ds, er) Then
            For Each dr As DataRow In ds.Tables("EP").Rows
                RecipientEmail = AlmeVo.xNullFunctions.sNull(dr.Item("RecipientEmail"), 0, True)
                RecipientName = AlmeVo.xNullFunctions.sNull(dr.Item("RecipientName"), 0, True)
                ClientName = AlmeVo.xNullFunctions.sNull(dr.Item("ClientName"), 0, True)
                ManagerName = AlmeVo.xNullFunctions.sNull(dr.Item("ManagerName"), 0, True)
                ManagerEmail = AlmeVo.xNullFunctions.sNull(dr.Item("ManagerEmail"), 0, True)

            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns every address the database function reports for the recipient, parsed by
    ''' EmailRecipientList.FromJoined. Returns an empty list when the query fails.
    ''' </summary>
    Public Function GetAllEmails(ByVal RecipientID As Integer) As List(Of String)
        Dim sEmailaddy As String = ""
        Dim er As String = ""
        Dim sSQL As String = ""
        Dim arEmails As List(Of String) = New List(Of String)

        sSQL = "SELECT dbo.GetEmailAddresses(24," & RecipientID & ")"
        If Globals.DT.SelectScalarString(sSQL, sEmailaddy, er) Then
            arEmails = SharedObjects.EmailRecipientList.FromJoined(sEmailaddy)
        End If

        Return arEmails
    End Function

    Public Function GetPrimaryEmails(ByVal RecipientID As Integer) As List(Of String)
        Dim ds As New DataSet
        Dim sEmailaddy As String = ""
        Dim er As String = ""
        Dim sSQL As String = ""
        Dim arEmails As List(Of String) = New List(Of String)

        sSQL = "SELECT dbo.GetPrimaryEmailAddresses(24," & RecipientID & ")"
        If Globals.DT.SelectScalarString(sSQL, sEmailaddy, er) AndAlso Not String.IsNullOrEmpty(sEmailaddy) Then
            arEmails = sEmailaddy.Split(";").Select(Function(item) item.Trim()).ToList()
        End If

        Return arEmails
    End Function

    ''' <summary>
    ''' Sends one plain-text email to the semicolon-separated Recipients, attaching each listed file
    ''' that exists. Sender, subject, body, copies, reply-to and the receipt flag come from the
    ''' stored setting for EmailType, or from emailOverride when one is given. The SMTP host, port,
    ''' security and credentials always come from the local configuration. Returns True only after
    ''' SmtpClient.Send succeeds; otherwise it returns False with erMsg set.
    ''' </summary>
    Public Function SendEmail(ByVal Recipients As String, ByVal SpecifiedFromEmailAddress As String, ByVal SpecifiedEmailFromName As String, ByVal CopiesTo As ArrayList, ByVal Attachments As List(Of String), ByVal EmailType As EmailFactory.Email.Setting.EmailSettingTypes, ByVal ReferenceNumber As String, ByVal ClientID As Integer, ByRef erMsg As String, Optional ByVal emailOverride As Common_Objects.AlertEmailOverride = Nothing) As Boolean

        'Attachments are passed as string paths

        Dim eml As New System.Net.Mail.MailMessage
        Dim cli As New System.Net.Mail.SmtpClient
        Try

            Dim ds As New DataSet
            Dim a As Attachment
            Dim sFrom As String = ""
            Dim sFromName As String = ""
            Dim sReplyTo As String = ""
            Dim sSMTPServer As String = ""
            Dim sMailSubject As String = ""
            Dim sMailMessage As String = ""
            Dim bReturnReceiptRequired As Boolean = False
            Dim sCCAddresses As String = ""
            Dim bUseManagerEmailAddress As Boolean = False
            Dim iAttachCount As Integer = 0
            Dim ClientName As String = ""

            If emailOverride Is Nothing Then
                sFrom = GetLocalEmailAddress(EmailType)
                sFromName = GetLocalEmailFromName(EmailType)
                sReplyTo = GetLocalEmailReplyToAddress(EmailType)
                sSMTPServer = GetLocalSMTPServer()
                ' The reference number prefixes the subject with a space: "R-17" and "Notice" give
                ' "R-17 Notice". An empty reference leaves the stored subject as it is.
                sMailSubject = IIf(ReferenceNumber <> "", ReferenceNumber & " ", "") & GetLocalEmailSubject(EmailType)
                sMailMessage = GetLocalEmailBody(EmailType)
                bReturnReceiptRequired = GetLocalEmailReturnReceipt(EmailType)
                sCCAddresses = GetLocalEmailCCAddressess(EmailType)
                bUseManagerEmailAddress = GetLocalEmailUseManagerEmailSetting(EmailType)
            Else
                With emailOverride
                    sFrom = .FromAddress
                    sFromName = .FromName
                    sReplyTo = .ReplyToAddress
                    sSMTPServer = GetLocalSMTPServer()
                    sMailSubject = IIf(ReferenceNumber <> "", ReferenceNumber & " ", "") & .Subject
                    sMailMessage = .Body
                    bReturnReceiptRequired = .ReturnReceipt
                    sCCAddresses = .CCAddress
                    ' On this path the override's UseSpecifiedEmailAddress flag takes the place of
                    ' the stored use-manager flag in the sender choice made below.
                    bUseManagerEmailAddress = .UseSpecifiedEmailAddress
                End With
            End If

            ' Paths that do not exist are skipped silently. Only the first existing file is
            ' renamed.
            For Each sAttach In Attachments
                If File.Exists(sAttach) Then
                    iAttachCount += 1
                    a = New Attachment(sAttach)
                    ' The new name keeps the extension of the source path: "C:\out\123.pdf" under
                    ' ComplianceLetter becomes "Compliance Letter.pdf".
                    If iAttachCount = 1 Then
                        Select Case EmailType
                            Case EmailFactory.Email.Setting.EmailSettingTypes.Letter
                                'use the override's normalized attachment name so it carries no variable text
                                If emailOverride IsNot Nothing Then
                                    ' Without an override, a Letter attachment keeps its own file
                                    ' name.
                                    a.Name = emailOverride.PrimaryAttachmentName
                                End If
                            Case EmailFactory.Email.Setting.EmailSettingTypes.ComplianceLetter
                                a.Name = "Compliance Letter" & sAttach.Substring(sAttach.LastIndexOf("."))
                            Case EmailFactory.Email.Setting.EmailSettingTypes.WorkOrder
                                ClientName = SharedObjects.Globals.GetClientNameFromID(ClientID)
                                ' Work orders rebuild the subject with dashes and the client name,
                                ' as in "R-17 - Client - Subject", replacing the subject built
                                ' earlier. The stored subject for the type is used here even when
                                ' an override was given.
                                sMailSubject = IIf(ReferenceNumber <> "", ReferenceNumber & " - ", "") & IIf(ClientName <> "", ClientName & " - ", "") & GetLocalEmailSubject(EmailType)
                                a.Name = "Work Order" & sAttach.Substring(sAttach.LastIndexOf("."))
                            Case EmailFactory.Email.Setting.EmailSettingTypes.Escrows
                                a.Name = "Escrow Document" & sAttach.Substring(sAttach.LastIndexOf("."))
                            Case EmailFactory.Email.Setting.EmailSettingTypes.Architectural
                                a.Name = "Architectural Letter" & sAttach.Substring(sAttach.LastIndexOf("."))
                            Case EmailFactory.Email.Setting.EmailSettingTypes.System
                                ' Check to see if filename contains the term statement, if yes set to Statement otherwise set to delinquency letter
                                If a.Name.Trim().ToLower().Contains("statement") Then
                                    ' At this point a.Name is still the name taken from the source
                                    ' file, so the test above checks that file's name.
                                    a.Name = "Statement" & sAttach.Substring(sAttach.LastIndexOf("."))
                                Else
                                    a.Name = "Delinquency" & sAttach.Substring(sAttach.LastIndexOf("."))
                                End If
                        End Select
                        'if there is a reference number, include it in the attachment name
                        If ReferenceNumber <> "" Then
                            ' Replace matches ".pdf" case-sensitively. "Compliance Letter.pdf"
                            ' with reference "R-17" becomes "Compliance Letter - R-17.pdf", while
                            ' a ".PDF" or ".docx" name is left unchanged.
                            a.Name = a.Name.Trim.Replace(".pdf", " - " & ReferenceNumber & ".pdf")
                        End If
                    End If
                    eml.Attachments.Add(a)
                End If
            Next

            ' The caller's address and name replace the configured sender in two cases: the
            ' setting asks for the manager's address, or the type is Escrows and no sender is
            ' configured. Either way, the caller must actually have supplied an address.
            If (bUseManagerEmailAddress Or (sFrom = "" And EmailType = EmailFactory.Email.Setting.EmailSettingTypes.Escrows)) And SpecifiedFromEmailAddress <> "" Then
                sFrom = SpecifiedFromEmailAddress
                sFromName = SpecifiedEmailFromName
            End If

            ' Checks run in a fixed order: server, recipients, valid recipients, then sender. The
            ' first missing piece decides erMsg.
            If sSMTPServer.Trim = "" Then
                erMsg = "Missing SMTP Host Setting"
                Return False
            ElseIf Recipients = "" Then
                erMsg = "No message recipients have been configured for this mailing."
                Return False
            Else
                Try
                    Dim Rs() = Recipients.Split(";")
                    For i As Integer = 0 To Rs.Length - 1
                        Try
                            eml.To.Add(Rs(i).Trim)
                        Catch
                        End Try
                    Next
                    If eml.To.Count = 0 Then
                        erMsg = "No VALID message recipients have been configured for this mailing."
                        Return False
                    End If

                    ' Copy addresses are checked one by one in the same way, but having no valid
                    ' copy address does not stop the send.
                    If sCCAddresses <> "" Then
                        Rs = Nothing
                        Rs = sCCAddresses.Split(";")
                        For i As Integer = 0 To Rs.Length - 1
                            Try
                                eml.CC.Add(Rs(i).Trim)
                            Catch
                            End Try
                        Next
                    End If

                    Try
                        ' MailAddress rejects an empty or malformed sender, and this turns into a
                        ' specific message instead of a generic one.
                        eml.From = New System.Net.Mail.MailAddress(sFrom, sFromName)
                    Catch ex As Exception
                        erMsg = "The specified outgoing email address '" & sFrom & "' is invalid."
                        Return False
                    End Try
                    'only set reply to if a specified email address was specified
                    If sReplyTo <> "" Then
                        ' A malformed reply-to address is not caught here; it reaches the outer
                        ' handler and the exception's message is returned.
                        eml.ReplyToList.Add(New System.Net.Mail.MailAddress(sReplyTo))
                    End If
                    eml.Subject = sMailSubject
                    eml.IsBodyHtml = False
                    eml.Body = sMailMessage
                    ' The receipt request goes to the first reply-to address. With no reply-to
                    ' configured, no receipt is requested even when the flag is set.
                    If bReturnReceiptRequired Then
                        If eml.ReplyToList.Count > 0 Then
                            Dim repMA As MailAddress = eml.ReplyToList(0)
                            eml.Headers.Add("Disposition-Notification-To", repMA.Address)
                        End If
                    End If

                    cli.Host = sSMTPServer

                    Dim bEnableTLS As Boolean = False
                    bEnableTLS = GetLocalEmailSMTPTLSSetting()
                    ' SmtpClient has one switch for both SSL and TLS, so either flag turns it on.
                    cli.EnableSsl = GetLocalEmailSMTPSSLSetting() Or bEnableTLS

                    ' The port is set only when one is configured and it is not 25, so "587" sets
                    ' port 587. In every other case SmtpClient keeps its default of 25.
                    If GetLocalEmailPortNumber() <> "" AndAlso GetLocalEmailPortNumber() <> "25" Then
                        cli.Port = AlmeVo.xNullFunctions.iNull(GetLocalEmailPortNumber(), 0, True)
                    End If
                    ' Explicit credentials replace the default Windows ones only when the
                    ' configuration requires authentication.
                    If GetLocalEmailRequiresAuth() Then
                        Dim networkCredential As New System.Net.NetworkCredential
                        cli.UseDefaultCredentials = False
                        cli.Credentials = New System.Net.NetworkCredential(GetLocalEmailUserName(), GetLocalEmailPassword())
                    End If
                    cli.Send(eml)
                Catch ex As SmtpException
                    erMsg = "Email failed for the following reason: " & ex.Message
                    Return False
                End Try
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        Finally
            ' Disposing the message also releases the attachment files it opened.
            eml.Dispose()
            cli.Dispose()
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Lets a caller supply the global configuration. GlobalEmailSetting then returns it without
    ''' reading the database.
    ''' </summary>
    Public Sub SetGlobalEmailSetting(eml As EmailFactory.Email)
        mGlobalEmailSetting = eml
    End Sub

    ''' <summary>
    ''' Loads the global configuration on first use: the SMTP host from GetEmailSMTPHost and the
    ''' setting blob from the highest-ID GlobalEmailSettings row. When no row exists (ID 0) or the
    ''' download gives nothing, LoadGlobal receives Nothing as its stream. The result is cached, so
    ''' later database changes are seen only after SetGlobalEmailSetting.
    ''' </summary>
    Public Function GlobalEmailSetting() As EmailFactory.Email
        If mGlobalEmailSetting Is Nothing Then
            Dim sSMTPServer As String = ""
            Globals.DT.SelectScalarString("EXEC GetEmailSMTPHost", sSMTPServer, "")
            mGlobalEmailSetting = New EmailFactory.Email(False)
            Dim erMsg As String = ""
            Dim iID As Integer = 0
            Dim sSQLSel As String = ""
            sSQLSel = "SELECT Max(ID) FROM GlobalEmailSettings"
            Globals.DT.SelectScalarInteger(sSQLSel, iID, erMsg)
            Dim barray() As Byte = Nothing
            If iID > 0 Then
                Globals.DT.DownloadObject(barray, "GlobalEmailSettings", "ID", "SettingBlob", iID, erMsg)
            End If
            Dim ms As MemoryStream = Nothing

            If barray IsNot Nothing Then
                ms = New MemoryStream(barray)
                ms.Position = 0
            End If

            mGlobalEmailSetting.LoadGlobal(sSMTPServer, ms)
            ms = Nothing
        End If

        Return mGlobalEmailSetting

    End Function

    Public Sub SetLocalEmailSetting(eml As EmailFactory.Email)
        mLocalEmailSetting = eml
    End Sub

    ''' <summary>
    ''' Loads the local configuration once and fills its gaps from the global one. With no local
    ''' settings, every global setting is copied in. With fewer local than global settings, each
    ''' global type missing locally is added: local {Letter} and global {Letter, WorkOrder} gains
    ''' WorkOrder. With an equal or greater local count, nothing is merged even if the types differ.
    ''' </summary>
    Public Function LocalEmailSetting() As EmailFactory.Email
        If mLocalEmailSetting Is Nothing Then
            Dim sSMTPServer As String = ""
            Globals.DT.SelectScalarString("EXEC GetEmailSMTPHost", sSMTPServer, "")
            mLocalEmailSetting = New EmailFactory.Email(False)
            mLocalEmailSetting.Load(sSMTPServer)
            If mLocalEmailSetting.Settings.Count = 0 Then
                For Each s As EmailFactory.Email.Setting In GlobalEmailSetting.Settings
                    mLocalEmailSetting.Settings.Add(s.Copy())
                Next
            ElseIf mLocalEmailSetting.Settings.Count < GlobalEmailSetting.Settings.Count Then
                For Each s As EmailFactory.Email.Setting In GlobalEmailSetting.Settings
                    Dim bAddSetting As Boolean = True
                    ' Matching is by Type only, and an existing local setting is kept even when
                    ' its fields are empty; GetEmailSettingByType deals with that case at lookup
                    ' time.
                    For Each t As EmailFactory.Email.Setting In mLocalEmailSetting.Settings
                        If t.Type = s.Type Then
                            bAddSetting = False
                        End If
                    Next
                    If bAddSetting Then
                        mLocalEmailSetting.Settings.Add(s.Copy)
                    End If
                Next

            End If

        End If
        Return mLocalEmailSetting
    End Function

    ''' <summary>
    ''' Each of these server getters calls LocalEmailSetting, so whichever runs first triggers the
    ''' database load. The Nothing checks give blank values if the loader returns nothing.
    ''' </summary>
    Public Function GetLocalSMTPServer() As String
        If LocalEmailSetting() IsNot Nothing Then
            Return LocalEmailSetting.SMTPServer
        Else
            Return ""
        End If
    End Function

    Public Function GetLocalEmailUserName() As String
        If LocalEmailSetting() IsNot Nothing Then
            Return LocalEmailSetting.UserName
        Else
            Return ""
        End If
    End Function

    Public Function GetLocalEmailSMTPSSLSetting() As Boolean
        If LocalEmailSetting() IsNot Nothing Then
            Return LocalEmailSetting.SSLSetting
        Else
            Return False
        End If
    End Function

    Public Function GetLocalEmailSMTPTLSSetting() As Boolean
        If LocalEmailSetting() IsNot Nothing Then
            Return LocalEmailSetting.TLS
        Else
            Return False
        End If
    End Function

    Public Function GetLocalEmailRequiresAuth() As Boolean
        If LocalEmailSetting() IsNot Nothing Then
            Return LocalEmailSetting.RequiresAuth
        Else
            Return ""
        End If
    End Function

    Public Function GetLocalEmailPortNumber() As String
        If LocalEmailSetting() IsNot Nothing Then
            Return LocalEmailSetting.PortNumber
        Else
            Return ""
        End If
    End Function

    Public Function GetLocalEmailPassword() As String
        If LocalEmailSetting() IsNot Nothing Then
            Return LocalEmailSetting.Password
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Resolves the setting for one email type. It takes the local setting if present and not
    ''' blank, else the global one of that type, else a new Setting, so callers never receive
    ''' Nothing. A local setting counts as blank only when all six text fields are empty: body,
    ''' copies, sender address, display name, reply-to and subject. Flags such as the return receipt
    ''' are ignored in that test.
    ''' </summary>
    Private Function GetEmailSettingByType(est As EmailFactory.Email.Setting.EmailSettingTypes) As EmailFactory.Email.Setting
        Dim ems As EmailFactory.Email.Setting = Nothing
        Dim bReplaceWithDef As Boolean = False

        For Each eSet As EmailFactory.Email.Setting In LocalEmailSetting().Settings
            If eSet.Type = est Then
                ems = eSet
                Exit For
            End If
        Next

        If ems Is Nothing Then
            bReplaceWithDef = True
        Else
            If ems.Body = "" And ems.CCAddresses = "" And ems.FromAddress = "" And ems.FromDisplayName = "" And ems.ReplyToAddress = "" And ems.Subject = "" Then
                bReplaceWithDef = True
            End If
        End If

        If bReplaceWithDef Then
            For Each egs As EmailFactory.Email.Setting In GlobalEmailSetting.Settings
                If egs.Type = est Then
                    ems = egs
                    Exit For
                End If
            Next
        End If

        If ems Is Nothing Then
            ' Neither configuration has this type, so the getters below read whatever a new
            ' Setting holds.
            ems = New EmailFactory.Email.Setting
        End If

        Return ems
    End Function

    ''' <summary>
    ''' The per-field getters below all resolve through GetEmailSettingByType. Any exception, such
    ''' as a failed configuration load, becomes a blank string or False.
    ''' </summary>
    Public Function GetLocalEmailBody(est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Try
            Dim eml As EmailFactory.Email.Setting = GetEmailSettingByType(est)
            Return eml.Body
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function GetLocalEmailCCAddressess(est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Try
            Dim eml As EmailFactory.Email.Setting = GetEmailSettingByType(est)
            Return eml.CCAddresses
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function GetLocalEmailUseManagerEmailSetting(est As EmailFactory.Email.Setting.EmailSettingTypes) As Boolean
        Try
            Dim eml As EmailFactory.Email.Setting = GetEmailSettingByType(est)
            Return eml.UseManagerEmailAddress
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function GetLocalEmailUseUserEmailAddress(est As EmailFactory.Email.Setting.EmailSettingTypes) As Boolean
        Try
            Dim eml As EmailFactory.Email.Setting = GetEmailSettingByType(est)
            Return eml.UseUsersEmailAddress
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function GetLocalEmailReplyToAddress(est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Try
            Dim eml As EmailFactory.Email.Setting = GetEmailSettingByType(est)
            Return eml.ReplyToAddress
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function GetLocalEmailReturnReceipt(est As EmailFactory.Email.Setting.EmailSettingTypes) As Boolean
        Try
            Dim eml As EmailFactory.Email.Setting = GetEmailSettingByType(est)
            Return eml.ReturnReceipt
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function GetLocalEmailSubject(est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Try
            Dim eml As EmailFactory.Email.Setting = GetEmailSettingByType(est)
            Return eml.Subject
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Works with GetLocalEmailAddress: when a setting sends as the user, the user's display name
    ''' becomes the sender name.
    ''' </summary>
    Public Function GetLocalEmailFromName(est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Try
            Dim eml As EmailFactory.Email.Setting = GetEmailSettingByType(est)
            If eml.UseUsersEmailAddress Then
                Return SharedObjects.Globals.gUsr.DisplayFL
            Else
                Return eml.FromDisplayName
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the sender address for a type. When the setting sends as the user, this is the
    ''' current user's address, queried once and cached in the module fields. Otherwise it is the
    ''' stored FromAddress. For use-manager settings, SendEmail later swaps in the caller's address
    ''' when one is given.
    ''' </summary>
    Public Function GetLocalEmailAddress(est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Try
            Dim eml As EmailFactory.Email.Setting = GetEmailSettingByType(est)
            If eml.UseUsersEmailAddress Then
                If Not bUsersEmailAddressSet Then
                    Globals.DT.SelectScalarString("EXEC [GetEmployeeEmailAddress] " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True), mCurUsersEmailAddress, "")
                    bUsersEmailAddressSet = True
                End If
                Return mCurUsersEmailAddress
            ElseIf eml.UseManagerEmailAddress Then
                Return eml.FromAddress
            Else
                Return eml.FromAddress
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Module
