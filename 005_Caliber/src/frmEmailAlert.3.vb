' Sends an email alert to a list of recipients on a BackgroundWorker and records the outcome. The
' DoWork handler builds one SMTP client and one MailMessage, then sends the message once per entry
' in mSendList, changing only the To address and any parsed subject and body for each recipient.
' It reads form controls through the _THREADSAFE helpers, reports progress to the status form, and
' saves a history record that lists which recipients succeeded and which failed. The completion
' handler closes the status form and offers a report. The shared flag bCancel links the user's
' cancel request, the progress text and the final message, and is reset once the run completes.
Imports System.ComponentModel
Imports System.Linq
Imports System.Net
Imports System.Net.Mail
Imports System.Reflection
Imports Caliber.Base
Imports Common_Objects
Imports CommonObjects
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraTreeList
Imports EmailLibrary
Imports EmailLibrary.Classes
Imports AlmeVo
Imports Reports.Classes

Partial Public Class frmEmailAlert
  Inherits DevExpress.XtraEditors.XtraForm

  ''' <summary>
  ''' Runs on the worker thread, so every control is read through the _THREADSAFE helpers. When a
  ''' validation error ends the method early, e.Result is left unset, so the completion handler
  ''' offers no report unless the run was also cancelled.
  ''' </summary>
  Private Sub bgSendEmails_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgSendEmails.DoWork
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Data Hierarchy.Email Alert.Send", False)
    Dim sw As Stopwatch = Stopwatch.StartNew()
    Dim smtp As New SmtpClient
    Dim Msg As New MailMessage
    Try
      Dim sError As String = ""
      Dim bSuccess As Boolean = False
      Dim bNoteCreated As Boolean = False
      Dim successes As Integer = 0
      Dim failures As Integer = 0
      Dim usesTLS As Boolean = False
      With smtp
        Try
          .Host = mSMTPServer
          ' MaxIdleTime is in milliseconds, so an idle pooled connection is dropped almost at once
          ' instead of being reused.
          .ServicePoint.MaxIdleTime = 2 'helps reduce timeout errors
        Catch ex As Exception
          MsgBox("The Out-going Email Server address is invalid.  Please try again.", vbExclamation, "Validation Error")
          Exit Sub
        End Try
        Try
          If Not bgSendEmails.CancellationPending Then

            'get the SSL and TLS settings first
            usesTLS = GetLocalEmailSMTPTLSSetting()
            ' SSL is turned on when either the SSL setting or the TLS setting is true.
            .EnableSsl = GetLocalEmailSMTPSSLSetting() Or usesTLS

            'set the security protocol
            ServicePointManager.SecurityProtocol = SecurityProtocolType.SystemDefault

            'set the port number
            If GetLocalEmailPortNumber() <> "" AndAlso GetLocalEmailPortNumber() <> "25" Then
              ' The port is set only for a non-empty value other than "25". Otherwise the client
              ' keeps its default port.
              .Port = xNullFunctions.iNull(GetLocalEmailPortNumber(), 0, True)
            End If

            'set the credentials
            If GetLocalEmailRequiresAuth() Then
              Dim Cred As New NetworkCredential
              .UseDefaultCredentials = False

              .Credentials = New System.Net.NetworkCredential(GetLocalEmailUserName(), GetLocalEmailPassword())
            End If
          Else
            ' A cancel that arrives before any mail is sent still falls through to
            ' RunWorkerCompleted with e.Cancelled true.
            bCancel = True
            bgSendEmails.ReportProgress(-1)
            e.Cancel = True
            Exit Sub
          End If
        Catch ex As Exception
          MsgBox(ex.Message, vbExclamation, AlmeVo.Globals.gBrandName)
          Exit Sub
        End Try

        'assign to and from address
        Try
          Msg.From = New MailAddress(GetTextBoxText_THREADSAFE(txtFrom), IIf(mDisplayName <> "", mDisplayName, GetTextBoxText_THREADSAFE(txtFrom)))
        Catch ex As Exception
          MsgBox("The 'From' address is not a valid email address.  Please try again.", vbExclamation, "Validation Error")
          Exit Sub
        End Try

        Dim Cc() As String = GetTextBoxText_THREADSAFE(txtCC).Split(";")
        Dim Bcc() As String = GetTextBoxText_THREADSAFE(txtBCC).Split(";")

        For i As Integer = 0 To Cc.Length - 1
          If Cc(i).Trim <> "" Then
            Msg.CC.Add(New MailAddress(Cc(i).Trim, Cc(i).Trim))
          End If
        Next
        For j As Integer = 0 To Bcc.Length - 1
          If Bcc(j).Trim <> "" Then
            Msg.Bcc.Add(New MailAddress(Bcc(j).Trim, Bcc(j).Trim))
          End If
        Next

        'setup attachments
        '*****************
        Msg.IsBodyHtml = GetControlChecked_THREADSAFE(rHTML)
        ' The combo index is cast straight to MailPriority (Normal=0, Low=1, High=2), so the
        ' combo's item order must match the enum.
        Msg.Priority = CType(GetCBOSelectedIndex_THREADSAFE(cboPriority), MailPriority)
        Msg.Sender = Msg.From 'this sets an email address as the "responsible" sender

        ' Attachments, CC and BCC are added to the message once. Because the same message is
        ' reused, every recipient's email carries the same copies.
        For Each att As Attachment In arAttachments
          Dim AttachMe As New System.Net.Mail.Attachment(att.Filename)
          Msg.Attachments.Add(AttachMe)
        Next

        'setup reply-to-address
        If mReplyToAddress <> "" Then
          Try
            Msg.ReplyToList.Add(New MailAddress(mReplyToAddress))
          Catch ex As Exception
            MsgBox("The 'Reply-To' address is not a valid email address.  Please try again.", vbExclamation, "Validation Error")
            Exit Sub
          End Try
        Else
          ' Without an explicit reply-to, replies go to the From address, which the read-receipt
          ' header below also relies on.
          Msg.ReplyToList.Add(Msg.From)
        End If

        'setup read receipt
        If GetControlChecked_THREADSAFE(chkReturnReceipt) Then
          If Msg.ReplyToList.Count > 0 Then
            Dim ma As MailAddress = Msg.ReplyToList(0)

            'add receipt headers
            Msg.Headers.Add("Disposition-Notification-To", ma.Address)
          End If
        End If

        'check for parse tags in message BEFORE loop
        Dim bSubject As Boolean = (GetTextBoxText_THREADSAFE(txtSubject).Contains("[") And GetTextBoxText_THREADSAFE(txtSubject).Contains("]"))
        ' Each check only tests that both brackets appear somewhere, in any order. It runs once so
        ' that Parse is called for each recipient only when tags might be present.
        Dim bBody As Boolean = (GetTextBoxText_THREADSAFE(txtBody).Contains("[") And GetTextBoxText_THREADSAFE(txtBody).Contains("]"))

        'send e-mail
        For n As Integer = 0 To mSendList.Count - 1
          If Not bgSendEmails.CancellationPending Then
            ' Progress is reported as a 1-based position, which the status form shows as "Sending:
            ' n of total".
            bgSendEmails.ReportProgress(n + 1)

            If bSubject Then
              Msg.Subject = Parse(GetTextBoxText_THREADSAFE(txtSubject), mSendList(n).Email)
            Else
              Msg.Subject = GetTextBoxText_THREADSAFE(txtSubject)
            End If
            If bBody Then
              Msg.Body = Parse(GetTextBoxText_THREADSAFE(txtBody), mSendList(n).Email)
            Else
              Msg.Body = GetTextBoxText_THREADSAFE(txtBody)
            End If

            ' To is cleared each time because the message object is shared across recipients.
            ' Without this, each send would go to everyone processed so far.
            Msg.To.Clear()
            Try
              Msg.To.Add(mSendList(n).Email)
              smtp.Send(Msg)
              mSendList(n).Successful = True
              successes += 1
            Catch ex As Exception
              ' The inner exception's message is preferred because it usually holds the server's
              ' actual reason.
              If ex.InnerException IsNot Nothing Then
                If ex.InnerException.Message IsNot Nothing Then
                  mSendList(n).ErrorMessage = ex.InnerException.Message
                Else
                  mSendList(n).ErrorMessage = ex.Message
                End If
              Else
                mSendList(n).ErrorMessage = ex.Message
              End If
              failures += 1
            End Try
            SetBarStaticItemText_THREADSAFE(lblSuccess, "Success: " & successes.ToString)
            SetBarStaticItemText_THREADSAFE(lblFailure, "Failed: " & failures.ToString)
          Else
            ' Once cancellation is pending, every remaining recipient is marked as cancelled and
            ' counted as a failure instead of being sent.
            mSendList(n).ErrorMessage = "Cancelled by user."
            failures += 1
            SetBarStaticItemText_THREADSAFE(lblFailure, "Failed: " & failures.ToString)
          End If
        Next
        If bgSendEmails.CancellationPending Then
          e.Cancel = True
          bgSendEmails.ReportProgress(-1)
        End If
      End With

      'clean up attachments
      Msg.Attachments.Dispose()

      'write to mEmailAlert table
      Dim mEmailAlert As New EmailAlertHistory


      ' The recipients are split by their Successful flag, so any entry that was never marked
      ' true, including cancelled ones, lands in the failed list.
      Dim sentList = mSendList.FindAll(Function(c) c.Successful)
      Dim notSentList = mSendList.FindAll(Function(c) c.Successful = False)

      arSuccess = New ArrayList
      arFail = New ArrayList

      If sentList IsNot Nothing AndAlso sentList.Count > 0 Then
        For Each c As EmailLibrary.Classes.EmailAlertHelper In sentList
          arSuccess.Add(c.Email)
        Next
      End If

      If notSentList IsNot Nothing AndAlso notSentList.Count > 0 Then
        For Each c As EmailLibrary.Classes.EmailAlertHelper In notSentList
          arFail.Add(c.Email)
        Next
      End If

      With mEmailAlert
        .AuthorName = SharedObjects.Globals.gUsr.DisplayFL
        .Body = GetTextBoxText_THREADSAFE(txtBody)
        .DisplayName = mDisplayName
        .Priority = GetCBOSelectedIndex_THREADSAFE(cboPriority)
        .ReplyTo = mReplyToAddress
        .ReturnReceipt = GetControlChecked_THREADSAFE(chkReturnReceipt)
        .HTML = GetControlChecked_THREADSAFE(rHTML)
        .Sender = GetTextBoxText_THREADSAFE(txtFrom)
        .SMTPServer = mSMTPServer
        .Subject = GetTextBoxText_THREADSAFE(txtSubject)
        .ToSuccess = Join(arSuccess.ToArray, "|")
        .ToFailed = Join(arFail.ToArray, "|")
        .Cancelled = bCancel
        ' If saving fails, the error is shown and the method ends without a result, so notes are
        ' not created.
        If Not .Save(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), sError) Then
          MsgBox(sError, vbExclamation, AlmeVo.Globals.gBrandName)
          Exit Sub
        Else
          ' Notes are created only if the history record saved and no cancel arrived during the
          ' send. A cancel at this point instead marks the run as cancelled.
          If Not bgSendEmails.CancellationPending Then
            'create notes?
            Try
              If GetControlChecked_THREADSAFE(chkCreateNote) Then
                If CreateNotes(.Subject, .Body, .Sender, sError) Then
                  bNoteCreated = True
                End If
              End If
            Catch ex As Exception
              sError = ex.Message
            End Try
          Else
            bCancel = True
            e.Cancel = True
          End If
        End If
      End With
      bSuccess = True

      ' WasSent means the history record was saved. It does not mean every email was delivered.
      e.Result = New EmailAlertResultInfo(bSuccess, bNoteCreated)
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      ' These disposals run on every exit path, including the early Exit Sub validation returns.
      Msg.Dispose()
      smtp.Dispose()
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert.Send")
    End Try
  End Sub

  ''' <summary>
  ''' Runs on the UI thread. The reported position is ignored once bCancel is set, so a
  ''' ReportProgress(-1) call shows the cancelling text instead of a count.
  ''' </summary>
  Private Sub bgSendEmails_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgSendEmails.ProgressChanged
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Data Hierarchy.Email Alert", False)
    Dim sw As Stopwatch = Stopwatch.StartNew()
    Try
      If Not fStatus Is Nothing Then
        Dim position As Integer = e.ProgressPercentage
        If Not bCancel Then
          fStatus.SetMessage("Sending: " & position & " of " & mSendList.Count)
        Else
          fStatus.SetMessage("Cancelling Email Alert...")
        End If
      End If
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
    End Try
  End Sub


  ''' <summary>
  ''' The status form is closed first so that the report prompt is not hidden behind it.
  ''' </summary>
  Private Sub bgSendEmails_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgSendEmails.RunWorkerCompleted
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Data Hierarchy.Email Alert", False)
    Dim sw As Stopwatch = Stopwatch.StartNew()
    Try
      fStatus.Close()
      fStatus.Dispose()
      fStatus = Nothing
      Application.DoEvents()
      Dim sError As String = ""
      Dim bSuccess As Boolean = False
      Dim bNoteCreated As Boolean = False
      If Not e.Cancelled Then
        If Not e.Result Is Nothing Then
          Dim info = TryCast(e.Result, EmailAlertResultInfo)
          If Not info Is Nothing Then
            bSuccess = info.WasSent
          End If
        End If
      Else
        ' A cancelled run is treated as a success so the user can still see a report of any emails
        ' that went out before the cancel.
        bSuccess = True
      End If

      If bSuccess Then
        Application.DoEvents()
        Dim bCreateNote As Boolean = False
        Dim bSeeReport As Boolean = False
        Dim sMessage As String

        If chkCreateNote.Checked And Not bNoteCreated Then bCreateNote = True

        sMessage = "This email alert was sent.  Would you like to see a report?"
        ' Either flag selects the cancelled wording. bCancel covers the case where the worker
        ' finished before it saw the cancel request.
        If e.Cancelled Or bCancel Then
          sMessage = "This email alert was cancelled, but some emails may have still been sent.  Would you like to see a report?"
        End If

        If MessageBox.Show(Me, sMessage, "View Email Alert Report", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
          bSeeReport = True
        End If

        RunEmailAlertReport(txtSubject.Text, bCreateNote, bSeeReport, sError)
      End If

      ' bCancel is reset so that the next send starts with no pending cancel state.
      bCancel = False
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
    End Try

  End Sub

  ''' <summary>
  ''' bCancel is set before CancelAsync so the progress handler switches to the cancelling text
  ''' right away. A click while the worker is idle does nothing.
  ''' </summary>
  Private Sub UserCancelled() Handles fStatus.UserCancelled
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Data Hierarchy.Email Alert", False)
    Dim sw As Stopwatch = Stopwatch.StartNew()
    Try
      If bgSendEmails.IsBusy Then
        bCancel = True
        bgSendEmails.CancelAsync()
      End If
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
    End Try
  End Sub

  ''' <summary>
  ''' Rebuilds the grid from arRecipients. Each row's Tag holds its recipient object, so later code
  ''' can read the recipient back from the row.
  ''' </summary>
  Private Sub LoadRecipients()
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Data Hierarchy.Email Alert", False)
    Dim sw As Stopwatch = Stopwatch.StartNew()
    Try
      dgMain.Rows.Clear()

      Dim sType As String

      For Each e As EmailAlertRecipient In arRecipients
        Dim r As New DataGridViewRow()
        ' Any RefType not matched below keeps the "Contact" label.
        sType = "Contact"

        Select Case e.RefType
          Case ObjectTypes.Contact
            sType = "Contact"
          Case ObjectTypes.ClientContact
            sType = "Client Contact"
          Case ObjectTypes.Vendor
            sType = "Vendor"
        End Select

        r.Tag = e
        ' The cell values must follow the grid's column order: display name, first and last name,
        ' email, one-line address, type, then client.
        r.CreateCells(dgMain, True, e.DisplayName, e.FirstName, e.LastName, e.EmailString, e.UnitAddress.OneLine, sType, e.ClientName)
        dgMain.Rows.Add(r)

      Next

      lblCount.Text = "Count:  " & dgMain.Rows.Count
      ' The count label is right-aligned to the Close button's right edge, using its width after
      ' the new text is set.
      lblCount.Left = btnClose.Right - lblCount.Width

      If fMain.GetSelectedNodeTag IsNot Nothing Then
        ' The client column is shown only when the selected node is a CompanyHomeObject or a
        ' Division. With no node selected, its visibility is left as it was.
        dgMain.Columns("colClient").Visible = (TypeOf fMain.GetSelectedNodeTag Is CompanyHomeObject Or TypeOf fMain.GetSelectedNodeTag Is Division)
      End If
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
    End Try
  End Sub

End Class
