' Backs an email alert form. Sender display name, reply-to address and outgoing server are edited
' through input boxes, and any changed value is written to the Settings table by replacing its
' row. The chosen files in arAttachments are shown as small measured panels, laid out in wrapping
' rows inside pnlAttachments. The panel must be cleared with ClearAttachmentPanel before
' LoadAttachments runs, because LoadAttachments only adds panels. Sending validates the form,
' builds mSendList and asks for confirmation, then starts the background worker while a modal
' status dialog is open; the Close button either closes the form or sets bCancel.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports ControlsLib.Base
Imports EmailLibrary.Classes
Imports AttachmentCategory = EmailLibrary.Classes.Enums.AttachmentCategory
Imports Common_Objects


Partial Public Class frmEmailAlert
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

#End Region
#Region "Methods"
    ''' <summary>
    ''' Stores one setting by deleting any row with that name and then inserting the new name/value
    ''' pair, so the insert does not sit beside an older row for the same name. Both values pass
    ''' through xNullFunctions.sNull before being joined into the SQL text.
    ''' </summary>
    Private Sub UpdateSetting(sn As String, sv As String)
        Const sProc As String = "UpdateSetting"
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Data Hierarchy.Email Alert", False)

        Dim sMsg As String
        Dim sSQL As String
        ' Every method in this file follows the same pattern: Enter on entry, Fault then rethrow
        ' on error, and elapsed milliseconds logged in Finally whether or not an exception was
        ' raised.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            'reset variables
            sMsg = ""
            sSQL = ""

            sSQL = "DELETE FROM Settings " &
                    "WHERE SettingName = " & xNullFunctions.sNull(sn, 1, True)
            ' ExecuteSQL reports problems through sMsg rather than by throwing; sMsg is passed to
            ' both statements.
            DT.ExecuteSQL(sSQL, sMsg, Nothing)

            sSQL = "INSERT INTO Settings (SettingName, SettingValue) " &
                   "VALUES (" & xNullFunctions.sNull(sn, 1, True) & ", " & xNullFunctions.sNull(sv, 1, True) & ")"
            DT.ExecuteSQL(sSQL, sMsg, Nothing)
            ' A non-empty message is turned into an exception, which the Catch logs and rethrows
            ' to the caller, for example SenderDisplayName.
            If sMsg <> "" Then Throw New Exception(sMsg)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Sub

    'load the attachments to the attachment panel
    Private Sub LoadAttachments()
        ' Builds one transparent panel per entry in arAttachments, placed left to right and
        ' wrapped onto new rows. It starts from x=0, y=0 and only appends, so callers must clear
        ' pnlAttachments first, as btnAttach_Click does.
        Const sProc As String = "LoadAttachments"
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Data Hierarchy.Email Alert", False)

        Dim intX As Integer, intY As Integer
        Dim [oF] As Font
        Dim oPnl As Panel
        Dim oG As Graphics
        Dim sText As String
        Dim oSize As SizeF
        Dim oAttachmentControl As Control
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            'get panel info
            intX = 0
            intY = 0
            ' Text is measured in this 7pt Tahoma font, and the measurement sets each panel's
            ' size.
            [oF] = New Font("Tahoma", 7, FontStyle.Regular)

            'load all the attachments stored in array into the panel
            For Each a As Attachment In arAttachments

                'create a new panel
                oPnl = New Panel

                'figure out the height and width of the panel based on the font and string value
                oG = oPnl.CreateGraphics()
                ' With two or more attachments every label gets a trailing ";" that is included in
                ' the measured width; with exactly one there is no separator. Going from one
                ' attachment to two therefore changes the first label's size too.
                sText = a.ToString & IIf(arAttachments.Count > 1, ";", "")
                oSize = oG.MeasureString(sText, [oF])
                ' The Graphics object is only needed for measuring and is disposed straight away.
                oG.Dispose()

                'handlers for new panel
                AddHandler oPnl.Paint, AddressOf AttachmentPanels_Paint
                AddHandler oPnl.Click, AddressOf AttachmentPanels_Click

                'set new panel properties
                oPnl.BackColor = Color.Transparent
                ' CInt rounds the float size to the nearest whole pixel, so a measured width of
                ' 83.6 gives a panel 84 wide.
                oPnl.Size = New Size(CInt(oSize.Width), CInt(oSize.Height))
                ' The Attachment is kept in Tag so the click handler and context menu can tell
                ' which file a panel stands for.
                oPnl.Tag = a
                oPnl.ContextMenuStrip = cmnuAttachments

                'set the new location of the panel
                'we need to account for a multiline panel if more than one attachment is loaded to the attachment panel
                If intX + oPnl.Width + IIf(intY > oPnl.Height, 24, 0) > pnlAttachments.Width Then
                    ' Rows step by a fixed 12 pixels, whatever the measured panel height.
                    intY += 12
                    intX = 0
                End If

                'set the new location of the panel
                oPnl.Location = New Point(intX, intY)

                'add the new control to the attachments panel
                oAttachmentControl = oPnl
                ' Panels sit side by side with no gap, because intX grows by exactly the panel
                ' width.
                pnlAttachments.Controls.Add(oAttachmentControl)

                'increment the x index
                intX += oPnl.Width
            Next

            'refresh the panel
            Me.pnlAttachments.Refresh()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Sub

    Private Sub ClearAttachmentPanel()
        ' Detaches the handlers added by LoadAttachments and disposes every child panel. The
        ' children are first copied to an array, because disposing a control removes it from its
        ' parent's Controls collection, and iterating that live collection would skip items.
        Const sProc As String = "ClearAttachmentPanel"
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Data Hierarchy.Email Alert", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            'clear the pnlAttachments control
            Dim oOld(Me.pnlAttachments.Controls.Count - 1) As Control
            Me.pnlAttachments.Controls.CopyTo(oOld, 0)
            ' Each child is cast to Panel, so pnlAttachments must hold only the panels
            ' LoadAttachments adds; any other control type would raise InvalidCastException.
            For Each p As Panel In oOld
                RemoveHandler p.Paint, AddressOf AttachmentPanels_Paint
                RemoveHandler p.Click, AddressOf AttachmentPanels_Click
                p.Dispose()
            Next

            Me.pnlAttachments.Controls.Clear()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Sub

    Private Sub CloseForm()
        ' The Close button doubles as a cancel button. Only the exact caption " Close", with its
        ' leading space, closes and disposes the form. Any other caption just sets bCancel and
        ' leaves the form open.
        Const sProc As String = "CloseForm"
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Data Hierarchy.Email Alert", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            'cancel the sending of emails if the user is currently still sending
            'otherwise, close the form
            If Me.btnClose.Text = " Close" Then
                Me.Close()
                Me.Dispose()
            Else
                bCancel = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Sub

    Private Sub SenderDisplayName()
        ' Shows the current display name as the input box default and assigns the result back to
        ' mDisplayName. Settings is written only when the text changed, so a blank entry replacing
        ' a non-blank name is stored as blank.
        Const sProc As String = "SenderDisplayName"

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Data Hierarchy.Email Alert", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sTemp As String

            sTemp = mDisplayName

            mDisplayName = iBox("Please enter the Sender Display Name. Leave blank if it is the same as the Sender Address.", "Sender Display Name", mDisplayName)

            'if entered differently and then updated, store in db
            If sTemp <> mDisplayName Then
                UpdateSetting("Email_DisplayName", mDisplayName)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Sub

    Private Sub ReplyToAddress()
        ' Same prompt-and-store pattern as SenderDisplayName, using the Email_ReplyToAddress
        ' setting; blank means the sender address is used.
        Const sProc As String = "ReplyToAddress"
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Data Hierarchy.Email Alert", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sTemp As String

            sTemp = mReplyToAddress

            mReplyToAddress = iBox("Please enter the Reply-To Address.  Leave blank if it is the same as the Sender Address.", "Reply-To Address", mReplyToAddress)

            'if entered differently and then updated, store in db
            If sTemp <> mReplyToAddress Then
                UpdateSetting("Email_ReplyToAddress", mReplyToAddress)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Sub

    Private Sub OutgoingEmailServer()
        ' Same prompt-and-store pattern, using the Email_SMTPServer setting; an unchanged entry
        ' causes no database write.
        Const sProc As String = "OutgoingEmailServer"
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Data Hierarchy.Email Alert", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sTemp As String

            sTemp = mSMTPServer

            mSMTPServer = iBox("Please enter the Out-going Email Server Address.", "Out-going Email Server", mSMTPServer)

            'if entered differently and then updated, store in db
            If sTemp <> mSMTPServer Then
                UpdateSetting("Email_SMTPServer", mSMTPServer)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Sub

#End Region
#Region "Events"

    'deselect all features in the data grid when the form is first opened
    Private Sub frmEmailAlert_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated fires every time the form regains focus. The bIsFirst flag limits clearing the
        ' grid selection and resizing columns to the first activation, so later activations keep
        ' the user's checks and column widths.
        Const sProc As String = "frmEmailAlert_Activated"
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Data Hierarchy.Email Alert", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            'make sure the form is activated on firstload
            If bIsFirst = True Then
                bIsFirst = False
                Me.dgMain.ClearSelection()
                Me.dgMain.AutoResizeColumns()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Sub

    'set properties
    Private Sub frmEmailAlert_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Styles the header of grid column 0 (the checkbox column) with a symbol font, a single
        ' character and an "Uncheck All" tooltip.
        Const sProc As String = "frmEmailAlert_Load"
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Data Hierarchy.Email Alert", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            'set the header properties for the checkbox column
            Me.dgMain.Columns(0).HeaderCell.Style.Font = New Font("Wingdings 2", 10, FontStyle.Regular)
            Me.dgMain.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgMain.Columns(0).HeaderText = "£"
            Me.dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"

            ' Recipients load only when LoadEmailSettings returns True; otherwise the form closes
            ' from inside its own Load handler.
            If LoadEmailSettings() = True Then 'load email settings from UDT
                LoadRecipients()

                'make sure there is a default selection 
                If Me.cboPriority.Items.Count > 0 Then
                    Me.cboPriority.SelectedIndex = 0
                End If

                'show / hide the firstname and lastname column
                If bHasContactRecipients = True Then
                    Me.colFirstName.Visible = True
                    Me.colLastName.Visible = True
                Else
                    Me.colFirstName.Visible = False
                    Me.colLastName.Visible = False
                End If

            Else
                'did not override the load email settings method, so no outgoing email address is set
                Me.Close()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        ' Runs the send sequence: validate, build mSendList, reset the success and failure
        ' counters to 0, confirm with the user, then start the worker.
        Const sProc As String = "btnSend_Click"
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Data Hierarchy.Email Alert.Send", True)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' DoEvents lets pending window messages be handled before validation begins.
            System.Windows.Forms.Application.DoEvents()

            'validated
            If IsValidated() = True Then

                'parse recipient email address
                BuildEmailAddressList() 'checks for data conflicts and redundancies

                'prepare files and email address for bgrewoker
                SetBarStaticItemText_THREADSAFE(lblSuccess, "Success: 0")
                SetBarStaticItemText_THREADSAFE(lblFailure, "Failure: 0")
                ' popFileClose is disabled before sending and re-enabled here only on the No
                ' answer or when there are no recipients; the path that starts the worker leaves
                ' it disabled.
                popFileClose.Enabled = False

                If mSendList.Count > 0 Then

                    ' The count picks singular or plural: 1 gives "1 recipient", 3 gives "3
                    ' recipients".
                    If MsgBox("You are about to send an email alert out to " & CStr(mSendList.Count) & " recipient" & IIf(mSendList.Count = 1, "", "s") & ".  Do you want to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Email Alert") = MsgBoxResult.Yes Then
                        ' The worker starts before ShowDialog, and ShowDialog then blocks this
                        ' handler until the status dialog closes. The dialog is held in the field
                        ' fStatus rather than a local variable.
                        fStatus = New Common_Objects.frmStatus("Preparing to send emails...", True, True, False)
                        bgSendEmails.RunWorkerAsync()
                        fStatus.ShowDialog()
                        ReportGenUtility.Functions.BringToFront_THREADSAFE()
                    Else
                        popFileClose.Enabled = True
                        Exit Sub
                    End If
                Else
                    popFileClose.Enabled = True
                    MsgBox("There are no recipients selected or entered for this email.  Please try again.", MsgBoxStyle.Exclamation, "No Recipients")
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert.Send")
        End Try
    End Sub

    Private Sub RunEmailAlertReport(subj As String, bDisplayError As Boolean, bDisplayReport As Boolean, noteError As String)
        ' Builds an EmailAlertReport over mSendList, using connection details from DT and the
        ' current user, and runs it. A failure message from RunReport is shown, but the viewer
        ' still opens when bDisplayReport is True.
        Const sProc As String = "RunEmailAlertReport"
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Data Hierarchy.Email Alert", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sMsg As String
            Dim oRpt As Reports.EmailAlertReport
            Dim ex As Exception

            ' The inner Try shows report errors in a message box and does not rethrow, so the
            ' outer Fault logging never sees them.
            Try
                sMsg = ""
                oRpt = New Reports.EmailAlertReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), mSendList, 0, "Email Alert Results", AlmeVo.Enums.EmailReportTypes.EmailAlert)

                If oRpt.RunReport(sMsg) = False Then MsgBox(sMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)

                If bDisplayReport = True Then
                    ReportGenUtility.Functions.ShowReportViewer_ThreadSafe(oRpt, False)
                End If
            Catch ex
                MsgBox(ex.ToString(), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Delegates to CloseForm, which decides between closing and cancelling from the button
        ' caption.
        Const sProc As String = "btnClose_Click"
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Data Hierarchy.Email Alert", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            CloseForm()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Sub

    Private Sub SenderDisplayNameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' This handler has no Handles clause, so it runs only if attached with AddHandler; the
        ' same applies to the two menu handlers below.
        Const sProc As String = "SenderDisplayNameToolStripMenuItem_Click"
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Data Hierarchy.Email Alert", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            SenderDisplayName()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Sub

    Private Sub ReplyToAddressifDifferentThanFromAddressToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Const sProc As String = "ReplyToAddressifDifferentThanFromAddressToolStripMenuItem_Click"
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Data Hierarchy.Email Alert", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ReplyToAddress()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Sub

    Private Sub OutgoingEmailServerAddressToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Const sProc As String = "OutgoingEmailServerAddressToolStripMenuItem_Click"
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Data Hierarchy.Email Alert", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            OutgoingEmailServer()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Sub

    Private Sub btnAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAttach.Click
        ' Lets the user pick one or more files, appends each to arAttachments, then rebuilds the
        ' whole panel. A full rebuild is needed because LoadAttachments lays out from the origin,
        ' and the ";" suffix on every label depends on the total count. Cancelling the dialog
        ' changes nothing.
        Const sProc As String = "btnAttach_Click"
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Data Hierarchy.Email Alert", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            'add attachment to attachment array and load.
            If Me.ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                For i As Integer = 0 To Me.ofd.FileNames.Length - 1
                    arAttachments.Add(New Attachment(Me.ofd.FileNames(i)))
                    'if we add multiple attachments, we need to clear and reload the panel
                Next

                'clear the attachment panel
                ClearAttachmentPanel()

                'reload the attachment panel
                LoadAttachments()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Sub


#End Region

End Class
