Imports System.Net
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection
Imports AlmeVo

Partial Module Functions

  ''' <summary>
  ''' Validates the bank routing number is a number, has exactly 9-digits, has valid digits, and has a valid check digit.
  ''' </summary>
  Public Function ValidateBankRoutingNumber(ByVal rn As String, Optional ByRef eMsg As String = "") As Boolean
    'So check the length and the character for a number

    Dim rnval(8) As String
    Dim intCheckSum As Integer = 0
    Dim blnNumCheck As Boolean
    Dim strLkup() As String

    strLkup = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}

    ' Nothing and the empty string both fail IsNumeric, so the Length call below never sees
    ' Nothing. IsNumeric also accepts signs and decimal points, as in -12345678, and the per-digit
    ' lookup below rejects those.
    blnNumCheck = IsNumeric(rn)

    If blnNumCheck = False Then
      eMsg = "Routing Number is not a number"
      Return False
    End If

    If rn.Length <> 9 Then
      eMsg = "Routing Number is not the proper length"  ' error lengths 0,5,10
      Return False
    End If

    For i As Integer = 0 To 8
      rnval(i) = rn.Substring(i, 1)
      If strLkup.Contains(rnval(i)) = False Then
        eMsg = "Routing Number has illegal characters"
        Return False
      End If

      'ignore the last digit as it is the check digit.
      'Weight the first eight digits by 3, 7, 1, 3, 7, 1, 3, 7 and add them up.
      'To this sum, add the check digit.  If the number is divisible by 10, the check is good.
      If i = 0 Or i = 3 Or i = 6 Then
        ' Index 8 matches none of these branches, so the check digit stays out of the weighted sum
        ' and is added once below.
        intCheckSum += 3 * CInt(rnval(i))
      ElseIf i = 1 Or i = 4 Or i = 7 Then
        intCheckSum += 7 * CInt(rnval(i))
      ElseIf i = 2 Or i = 5 Then
        intCheckSum += CInt(rnval(i))
      End If
    Next

    Dim nineth As Integer = CInt(rnval(8))  ' This is the 9th number in the routing number.

    Dim checker As Boolean = False
    ' The check digit enters with weight 1. For 123456780 the weighted sum is 3+14+3+12+35+6+21+56
    ' = 150. Adding 0 gives 150, which divides by 10, so it is valid.
    If (intCheckSum + nineth) Mod 10 = 0 Then
      checker = True
    Else
      eMsg = "Routing Number is invalid"
    End If

    Return checker

  End Function

  ''' <summary>
  ''' Fractional routing number check.
  ''' Not implemented yet; always returns True.
  ''' </summary>
  Public Function ValidateBankFractionalRoutingSymbol(ByVal rn As String, ByVal f As String,
    Optional ByRef eMsg As String = "") As Boolean

    Return True

  End Function

  Public Function PicRecVersionIsCurrent(ByVal Filename As String, ByVal Version As Date) As Boolean
    Dim strPath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath

    If System.IO.File.Exists(strPath & "PicRecs\PicRecs.ini") Then
      Dim line As String = ""
      Using reader As New System.IO.StreamReader(strPath & "PicRecs\PicRecs.ini")
        While True
          line = reader.ReadLine
          If line Is Nothing Then Exit While
          Dim ln As String() = line.Split(CChar("|"))
          ' The first line whose name matches decides the result. A different date returns False
          ' at once without reading further. Names are compared after trimming and are
          ' case-sensitive.
          If ln(0).Trim = Filename.Trim Then
            If CDate(ln(1)) = Version Then
              reader.Close()
              Return True
            Else
              reader.Close()
              Return False
            End If
          End If
        End While
        reader.Close()
      End Using
    End If

    ' A missing file or an unlisted name counts as not current.
    Return False
  End Function

  Public Sub UpdatePicRecVersion(ByVal FileName As String, ByVal Version As Date)
    Dim strPath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath

    If System.IO.File.Exists(strPath & "PicRecs\PicRecs.ini") Then
      Dim line As String = ""
      Dim fsWrite = New StreamWriter(strPath & "PicRecs\tmpPicRecs.ini")
      Using reader As New StreamReader(strPath & "PicRecs\PicRecs.ini")
        While True
          line = reader.ReadLine()
          If line Is Nothing Then Exit While
          ' Every existing line for this name is dropped and one new line is appended at the end,
          ' so the file holds a single entry per name after an update.
          If line.Split(CChar("|"))(0).Trim <> FileName.Trim Then
            fsWrite.WriteLine(line)
          End If
        End While
        ' The date is written in the current culture's format and read back with CDate, so the
        ' compare in PicRecVersionIsCurrent assumes the same culture on both sides.
        fsWrite.WriteLine(FileName & "|" & Version.ToString)
        fsWrite.Close()
        reader.Close()
      End Using
      ' Writer and reader are both closed here, which the delete and move need.
      File.Delete(strPath & "PicRecs\PicRecs.ini")
      File.Move(strPath & "PicRecs\tmpPicRecs.ini", strPath & "PicRecs\PicRecs.ini")
    Else
      If Not IO.Directory.Exists(strPath & "PicRecs") Then
        IO.Directory.CreateDirectory(strPath & "PicRecs")
      End If

      Dim fsWrite = New StreamWriter(strPath & "PicRecs\PicRecs.ini")
      fsWrite.WriteLine(FileName & "|" & Version.ToString)
      fsWrite.Close()
    End If
  End Sub
  ''' <summary>
  ''' This function will help send emails from Caliber GUI screens
  ''' </summary>
  ''' <param name="Recipients">
  ''' This is the recipient of the email
  ''' </param>
  ''' <param name="SpecifiedFromEmailAddress">
  ''' If this parameter is an empty string, the FROM email setting from the setting is used.  However, this can be overriden
  ''' by supplying the requirted sender email address
  ''' </param>
  ''' <param name="SpecifiedEmailFromName">
  ''' If this parameter is an empty string, the FROM email name setting from the setting is used.  However, this can be overriden
  ''' by supplying the requirted sender name
  ''' </param>
  ''' <param name="CopiesTo">
  ''' List of copy recipients
  ''' </param>
  ''' <param name="Attachments">
  ''' List of attachments
  ''' </param>
  ''' <param name="EmailType">
  ''' type of email settings
  ''' </param>
  ''' <param name="erMsg">
  ''' error output
  ''' </param>
  Public Function SendEmail(ByVal Recipients As String, ByVal SpecifiedFromEmailAddress As String, ByVal SpecifiedEmailFromName As String, ByVal CopiesTo As ArrayList, ByVal Attachments As List(Of String), ByVal EmailType As EmailFactory.Email.Setting.EmailSettingTypes, ByRef erMsg As String) As Boolean

    ' An email is sent only when the following are configured: server, at least one recipient
    ' The sender can be configured in Admin SysSetup, and used if the SpecifiedFromEmailAddress is empty
    ' A configured sender can be overriden by providing a sender
    Dim sendEmailMethod As MethodBase = GetType(Functions).GetMethod("SendEmail", New Type() {GetType(String), GetType(String), GetType(String), GetType(ArrayList), GetType(List(Of String)), GetType(EmailFactory.Email.Setting.EmailSettingTypes), GetType(String).MakeByRefType()})
    ' The method is looked up by its exact parameter list, including the ByRef String via
    ' MakeByRefType. Changing the signature without updating that list leaves sendEmailMethod as
    ' Nothing for the logger calls.
    LoggingService.MethodTimeLogger.Enter(sendEmailMethod, "Shared.Email", True)
    Dim methodTimer As Stopwatch = Stopwatch.StartNew()
    Try
      Try
        Using emlMsg As System.Net.Mail.MailMessage = New System.Net.Mail.MailMessage
        Using emlClient As SmtpClient = New SmtpClient
        Dim emlDS As New DataSet
        Dim LocalEmailAddress As String = ""
        Dim LocalEmailFromName As String = ""
        Dim LocalEmailReplyToAddress As String = ""
        Dim LocalSmtpServer As String = ""
        Dim LocalEmailSubject = ""
        Dim LocalEmailBody As String = ""
        Dim LocalEmailReturnReceipt As Boolean = False
        Dim LocalEmailCCAddressess As String = ""
        Dim LocalUseManagerEmailSetting As Boolean = False
        Dim i As Integer = 0

        LocalEmailAddress = Globals.GetLocalEmailAddress(EmailType)
        LocalEmailFromName = Globals.GetLocalEmailFromName(EmailType)
        LocalEmailReplyToAddress = Globals.GetLocalEmailReplyToAddress(EmailType)
        LocalSmtpServer = Globals.GetLocalSMTPServer()

        LocalEmailSubject = Globals.GetLocalEmailSubject(EmailType)
        LocalEmailBody = Globals.GetLocalEmailBody(EmailType)
        LocalEmailReturnReceipt = Globals.GetLocalEmailReturnReceipt(EmailType)
        LocalEmailCCAddressess = Globals.GetLocalEmailCCAddressess(EmailType)
        LocalUseManagerEmailSetting = Globals.GetLocalEmailUseManagerEmailSetting(EmailType)

        'We need To collect the attachements
        For Each strAttachmentPath As String In Attachments
          ' Paths that do not exist are skipped without notice. i counts only attached files, so
          ' the first existing file is the one renamed.
          If System.IO.File.Exists(strAttachmentPath) = True Then

            i += 1
            'Adds the submitted file path as an email Attachment
            Dim emlAttach As New System.Net.Mail.Attachment(strAttachmentPath)

            'the first attachment gets a generic name but keeps its extension
            If i = 1 Then
              ' Email types not listed here keep the original file name.
              Select Case EmailType
                Case EmailFactory.Email.Setting.EmailSettingTypes.ComplianceLetter
                  ' The path must contain a dot. Without one, Substring(-1) throws, the outer
                  ' catch puts the message in erMsg, and nothing is sent.
                  emlAttach.Name = "ComplianceLetter" & strAttachmentPath.Substring(strAttachmentPath.LastIndexOf("."))
                Case EmailFactory.Email.Setting.EmailSettingTypes.Order
                  emlAttach.Name = "WorkOrder" & strAttachmentPath.Substring(strAttachmentPath.LastIndexOf("."))
                Case EmailFactory.Email.Setting.EmailSettingTypes.EscrowAgent
                  emlAttach.Name = "EscrowDocument" & strAttachmentPath.Substring(strAttachmentPath.LastIndexOf("."))
                Case EmailFactory.Email.Setting.EmailSettingTypes.DelinquencyStatement
                  ' The attachment name starts as the file name taken from the path, so this tests
                  ' the original file name.
                  If emlAttach.Name.Trim.ToLower.Contains("statement") Then
                    emlAttach.Name = "Statement" & strAttachmentPath.Substring(strAttachmentPath.LastIndexOf("."))
                  Else
                    emlAttach.Name = "Delinquency" & strAttachmentPath.Substring(strAttachmentPath.LastIndexOf("."))
                  End If
                Case EmailFactory.Email.Setting.EmailSettingTypes.ArchitecturalDocument
                  emlAttach.Name = "ArchitecturalDocument" & strAttachmentPath.Substring(strAttachmentPath.LastIndexOf("."))
              End Select
            End If

            'adds the created Attachment to the email message
            emlMsg.Attachments.Add(emlAttach)
          End If
        Next

        ' The caller's sender replaces the configured one only when the manager setting is on, or
        ' for escrow agent mail with no configured address, and only if a sender was passed.
        ' Otherwise SpecifiedFromEmailAddress and SpecifiedEmailFromName are ignored.
        If (LocalUseManagerEmailSetting Or (LocalEmailAddress = "" And EmailType = EmailFactory.Email.Setting.EmailSettingTypes.EscrowAgent)) And (SpecifiedFromEmailAddress <> "") Then
          LocalEmailAddress = SpecifiedFromEmailAddress
          LocalEmailFromName = SpecifiedEmailFromName
        End If

        If LocalSmtpServer.Trim = "" Then
          erMsg = "Missing SMTP Host Setting"
          Return False
        End If

        If Recipients = "" Then
          erMsg = "No message recipients have been configured for this mailing."
          Return False
        End If

        Try
          Dim aRecipients() As String = Recipients.Split(";"c)
          ' Addresses are split on semicolons, and any that MailAddress rejects are dropped
          ' without notice. This includes empty pieces from a trailing semicolon. The send fails
          ' only if none survive.
          For i = 0 To aRecipients.Length - 1
            Try
              emlMsg.To.Add(aRecipients(i).Trim())
            Catch
            End Try
          Next

          If emlMsg.To.Count = 0 Then
            erMsg = "No VALID message recipients have been configured for this mailing."
            Return False
          End If

          If LocalEmailCCAddressess <> "" Then
            Dim aCCRecipients() As String
            aCCRecipients = LocalEmailCCAddressess.Split(";"c)
            ' Invalid CC addresses are dropped the same way, but an empty CC list does not stop
            ' the send.
            For i = 0 To aCCRecipients.Length - 1
              Try
                emlMsg.CC.Add(aCCRecipients(i).Trim())
              Catch
              End Try
            Next
          End If

          Try
            emlMsg.From = New System.Net.Mail.MailAddress(LocalEmailAddress, LocalEmailFromName)
          Catch ex As Exception
            erMsg = "The specified outgoing email address '" & LocalEmailAddress & "' is invalid."
            Return False
          End Try

          If LocalEmailReplyToAddress <> "" Then
            emlMsg.ReplyToList.Add(New MailAddress(LocalEmailReplyToAddress))
          End If

          emlMsg.Subject = LocalEmailSubject
          emlMsg.IsBodyHtml = False
          emlMsg.Body = LocalEmailBody
          'enable Return Receipt
          If LocalEmailReturnReceipt = True AndAlso emlMsg.ReplyToList.Count > 0 Then
            emlMsg.Headers.Add("Disposition-Notification-To", emlMsg.ReplyToList.Item(0).Address)
          End If

          ' All mail variables are in place at this point
          ' Now the mail client is configured
          emlClient.Host = LocalSmtpServer

          Dim boolIsUsingTLS As Boolean = False
          boolIsUsingTLS = Globals.GetLocalEmailSMTPTLSSetting()
          ' Either the SSL or the TLS setting turns on EnableSsl. SmtpClient has no separate TLS
          ' switch.
          emlClient.EnableSsl = Globals.GetLocalEmailSMTPSSLSetting() Or boolIsUsingTLS

          ' An empty port or 25 leaves the port SmtpClient already has.
          If Globals.GetLocalEmailPortNumber() <> "" Then
            If Globals.GetLocalEmailPortNumber() <> "25" Then
              emlClient.Port = xNullFunctions.iNull(Globals.GetLocalEmailPortNumber(), 0, True)
            Else
              'No Action Required. Secure Sockets Layer (SSL) and Transport Layer Security (TLS) handle encryption to ensure secure email transmission.
            End If
          End If

          ' to send mail with authentication
          Dim ntwkCrd As NetworkCredential
          ' Without this, the client keeps its default credential settings.
          If Globals.GetLocalEmailRequiresAuth() Then
            ntwkCrd = New NetworkCredential
            emlClient.UseDefaultCredentials = False
            emlClient.Credentials = New NetworkCredential(Globals.GetLocalEmailUserName(), Globals.GetLocalEmailPassword())
          End If

          emlClient.Send(emlMsg)

          ' Report back, for a failed mail send
        Catch eSmtp As SmtpException
          ' SMTP failures get a prefixed message. Any other exception, such as a malformed
          ' reply-to address, falls to the next catch and returns its raw message.
          erMsg = "Email failed for the following reason: " & eSmtp.Message
          Return False
        End Try
        End Using
        End Using
      Catch excep As Exception
        erMsg = excep.Message
        Return False
      End Try

      Return True

    Catch faultEx As Exception
      LoggingService.MethodTimeLogger.Fault(sendEmailMethod, faultEx)
      Throw
    Finally
      ' This runs on every return path, including the early False returns, so each call is timed.
      methodTimer.Stop()
      LoggingService.MethodTimeLogger.Log(sendEmailMethod, methodTimer.ElapsedMilliseconds, "Shared.Email")
    End Try

  End Function

  Private Sub AddDocument(ByRef MasterDoc As Microsoft.Office.Interop.Word.Document, ByVal NewDoc As Microsoft.Office.Interop.Word.Document, ByVal firstDocument As Boolean)
    ' Every failure is passed on to the caller, and MasterDoc may hold a
    ' partial merge.
    Try
      Dim MasterRange As Microsoft.Office.Interop.Word.Range

      MasterDoc.PageSetup.LeftMargin = NewDoc.PageSetup.LeftMargin
      MasterDoc.PageSetup.RightMargin = NewDoc.PageSetup.RightMargin
      MasterDoc.PageSetup.TopMargin = NewDoc.PageSetup.TopMargin
      MasterDoc.PageSetup.BottomMargin = NewDoc.PageSetup.BottomMargin

      If Not Directory.Exists(Globals.gUserSettingsPath & "temp") Then
        Directory.CreateDirectory(Globals.gUserSettingsPath & "temp")
      End If

      Dim tmpFileCount As Integer = 0
      ' The search starts at tmpFile0. An existing file is deleted and its name reused, and only a
      ' file that cannot be deleted moves the search to the next number. The folder is created as
      ' "temp" and used as "Temp", which is the same folder on Windows.
      Dim tmpFilePath As String = Globals.gUserSettingsPath & "Temp\tmpFile" & tmpFileCount & IIf(Globals.gUseWordX, ".docx", ".doc")
      While File.Exists(tmpFilePath) = True
        Try
          'File Exists, and delete has succeeded, so break from loop.
          File.Delete(tmpFilePath)
          Exit While
        Catch ex As Exception
          'File could not be deleted, so don't stop process, just move on and try next file.
        End Try
        tmpFileCount += 1
        tmpFilePath = Globals.gUserSettingsPath & "Temp\tmpFile" & tmpFileCount & IIf(Globals.gUseWordX, ".docx", ".doc")
      End While

      ' InsertFile reads from a path, so NewDoc is saved to the temp file first.
      NewDoc.SaveAs(tmpFilePath)

      MasterRange = MasterDoc.Content

      MasterRange.ParagraphFormat.SpaceAfterAuto = 0
      MasterRange.ParagraphFormat.SpaceAfter = 0

      MasterRange.ParagraphFormat.LineSpacingRule = NewDoc.Content.ParagraphFormat.LineSpacingRule

      'Insert a Page Break If Not First Document
      If firstDocument = False Then
        ' The page break starts the next file on a new page, and the continuous section break
        ' gives it its own section.
        MasterRange.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
        MasterRange.InsertBreak(Microsoft.Office.Interop.Word.WdBreakType.wdPageBreak)
        MasterRange.InsertBreak(Microsoft.Office.Interop.Word.WdBreakType.wdSectionBreakContinuous)
      End If

      ' Content is fetched again after each change so the spacing settings cover the whole
      ' document, including text just added.
      MasterRange = MasterDoc.Content
      MasterRange.ParagraphFormat.SpaceAfterAuto = 0
      MasterRange.ParagraphFormat.SpaceAfter = 0

      MasterRange.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
      MasterRange.InsertFile(tmpFilePath)

      MasterRange = MasterDoc.Content
      MasterRange.ParagraphFormat.SpaceAfterAuto = 0
      MasterRange.ParagraphFormat.SpaceAfter = 0

      MasterRange.ParagraphFormat.LineSpacingRule = NewDoc.Content.ParagraphFormat.LineSpacingRule

      'Cleaning Up
      Try
        File.Delete(tmpFilePath)
      Catch ex As Exception

      End Try

    Catch ex As Exception
      Throw
    End Try
  End Sub

  Public Sub CombineDocuments(ByRef MasterDoc As Microsoft.Office.Interop.Word.Document, ByVal arFilePaths As ArrayList, ByVal MasterFileName As String)

    ' As in AddDocument, any exception is passed on to the caller.
    Try
      If Not Directory.Exists(Globals.gUserSettingsPath & "temp") Then
        Directory.CreateDirectory(Globals.gUserSettingsPath & "temp")
      End If
      Dim MasterRange As Microsoft.Office.Interop.Word.Range
      Dim FilePath As String

      Dim i As Integer = 0
      For Each FilePath In arFilePaths

        MasterRange = MasterDoc.Content
        MasterRange.ParagraphFormat.SpaceAfterAuto = 0
        MasterRange.ParagraphFormat.SpaceAfter = 0

        'Insert a Page Break If Not First Document
        If i <> 0 Then
          MasterRange.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
          MasterRange.InsertBreak(Microsoft.Office.Interop.Word.WdBreakType.wdPageBreak)
          MasterRange.InsertBreak(Microsoft.Office.Interop.Word.WdBreakType.wdSectionBreakContinuous)
        Else
          ' Margins and line spacing come only from the first file. They are read through a
          ' separate Word instance that is closed and quit right after, and later files inherit
          ' them.
          Dim ttWordApp As Microsoft.Office.Interop.Word._Application = New Microsoft.Office.Interop.Word.Application()
          Try
          Dim ttDocs As Microsoft.Office.Interop.Word.Documents = ttWordApp.Documents
          Dim Doc As Microsoft.Office.Interop.Word.Document = ttDocs.Add(FilePath)

          MasterDoc.PageSetup.LeftMargin = Doc.PageSetup.LeftMargin
          MasterDoc.PageSetup.RightMargin = Doc.PageSetup.RightMargin
          MasterDoc.PageSetup.TopMargin = Doc.PageSetup.TopMargin
          MasterDoc.PageSetup.BottomMargin = Doc.PageSetup.BottomMargin

          MasterRange.ParagraphFormat.LineSpacingRule = Doc.Content.ParagraphFormat.LineSpacingRule
          CType(Doc, Microsoft.Office.Interop.Word._Document).Close()
          Finally
            ttWordApp.Quit()
          End Try
        End If

        i += 1
        MasterRange = MasterDoc.Content
        MasterRange.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
        MasterRange.InsertFile(FilePath)
        Try
          ' Each source file is deleted once inserted, so the caller's files are consumed. A
          ' failed delete is ignored.
          File.Delete(FilePath)
        Catch ex As Exception

        End Try
      Next

      ' The save happens only if every file was inserted without an exception. With an empty list,
      ' MasterDoc is saved unchanged.
      CType(MasterDoc, Microsoft.Office.Interop.Word._Document).SaveAs(MasterFileName)

    Catch ex As Exception
      Throw
    End Try

  End Sub


  Private Sub InsertPageBreak(ByVal doc As Microsoft.Office.Interop.Word.Document)
    CType(doc, Microsoft.Office.Interop.Word._Document).Range(doc.Content.End - 1, doc.Content.End).InsertBreak(Microsoft.Office.Interop.Word.WdBreakType.wdSectionBreakNextPage)
  End Sub

  Public Function GetEmailAddressFromUserID(ByVal uID As Integer) As String

    Dim strADID As String = ""
    Dim strUID As String = ""
    Dim tStr As String = ""

    tStr = "SELECT Email FROM Employees WHERE EmployeeID = " & xNullFunctions.iNull(uID, 1, True)

    ' An empty string means the lookup did not succeed.
    If Not Globals.DT.SelectScalarString(tStr, strADID, strUID) Then
      Return ""
    Else
      Return strADID
    End If

  End Function

  Private Function GetWCDiffStatement(ByVal diff As Decimal, ByVal required As Decimal, ByVal balance As Decimal) As String

    ' A zero difference yields no notice. For example, a balance of 1500, a required amount of
    ' 2000 and a diff of 500 produce a notice to collect 500 at closing. diff is used as passed,
    ' and nothing here checks that it equals required minus balance.
    If diff = 0 Then
      Return ""
    End If

    Return "The current working capital balance " & FormatCurrency(balance, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & " is less that the required working capital amount " & FormatCurrency(required, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & ".  Please collect " & FormatCurrency(diff, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & " from Purchaser at closing."

  End Function

End Module
