' Handles what happens when a user acts on an alert, keeps the last-alert timestamp current from
' the server clock, and turns alert rows into grid values. AlertAction branches on the alert's
' event type. Report alerts build a report from the global connection settings and show it in a
' viewer, message-style alerts open a read-message form, and many other types raise an event with
' the alert's IDs. PAD uploads can instead download attached documents to a temp file and open
' them. UpdateLastAlertDate depends on GetServerDateTime and only ever moves LastAlertDate
' forward.
Imports Common_Objects.CommonFunctions
Imports DevExpress.XtraEditors.Repository
Imports CommonClasses

Partial Public Class frmAlerts
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Actions"

    ''' <summary>
    ''' Any exception from a branch, such as a failing report or download, is caught at the bottom
    ''' and shown as a message box, so nothing propagates to the caller.
    ''' </summary>
    Private Sub AlertAction(ByVal alt As Alert)
        Try
            Select Case alt.AlertEventType
                Case AlmeVo.Enums.AlertEventTypes.LockboxNoMatchWithSuggestions
                    ' The reconciliation report opens only for a positive SourceReportID; zero or
                    ' a negative value does nothing at all.
                    If alt.SourceReportID > 0 Then
                        Dim rpt As New Reports.ReconciliationReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), alt.SourceReportID)
                        ReportGenUtility.Functions.ShowReportViewer(rpt, False)
                    End If
                Case AlmeVo.Enums.AlertEventTypes.LockboxImportError
                    If alt.SourceReportID > 0 Then
                        Dim rpt As New Reports.ReconciliationReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), alt.SourceReportID)
                        ReportGenUtility.Functions.ShowReportViewer(rpt, False)
                    End If
                Case AlmeVo.Enums.AlertEventTypes.PROPERTY_PROFILE_LINK
                    ' A property profile link opens an account only when the source is an Account;
                    ' any other source type is ignored.
                    If alt.SourceType = AlmeVo.Enums.AlertSourceTypes.Account Then
                        RaiseEvent OpenAccount(alt.SourceID)
                    End If
                ' Values from AlmeVo.Enums.AlertEventTypes and enmEventTypes are both matched
                ' against the same AlertEventType, so a case list can mix the two enums.
                Case AlmeVo.Enums.AlertEventTypes.ADHOC, enmEventTypes.APAdHoc, enmEventTypes.ARAdHoc, enmEventTypes.TicketAdHoc, enmEventTypes.VendorAdHoc
                    Dim rm As Alerts.frmReadMessage = New Alerts.frmReadMessage(alt, False)
                    rm.Show()
                Case AlmeVo.Enums.AlertEventTypes.Calendar_ReminderOn, AlmeVo.Enums.AlertEventTypes.Calendar_FollowUp,
                     AlmeVo.Enums.AlertEventTypes.Calendar_StipEnd, AlmeVo.Enums.AlertEventTypes.Calendar_PEndDay,
                     AlmeVo.Enums.AlertEventTypes.Calendar_PEndDayPrevWK, AlmeVo.Enums.AlertEventTypes.Calendar_PEndDay2WkPrev,
                     AlmeVo.Enums.AlertEventTypes.Calendar_AdjustEndDay, AlmeVo.Enums.AlertEventTypes.Calendar_AdjustEndPrevWK,
                     AlmeVo.Enums.AlertEventTypes.Calendar_AdjustEnd2WkPrev, AlmeVo.Enums.AlertEventTypes.Calendar_InvoiceDue
                    ' Every calendar deadline and reminder type in this list opens the invoice
                    ' identified by SourceID.
                    RaiseEvent OpenInvoice(alt.SourceID)
                Case AlmeVo.Enums.AlertEventTypes.CalendarEntryRequestNew, AlmeVo.Enums.AlertEventTypes.CalendarEntryRequestCancelApprove, AlmeVo.Enums.AlertEventTypes.CalendarEntryRequestAcceptDecline, AlmeVo.Enums.AlertEventTypes.CalendarEntryRequestAccepted, AlmeVo.Enums.AlertEventTypes.CalendarEntryRequestDenied
                    ' Entry request events pass both AlertID and SourceID, unlike most branches,
                    ' which pass only SourceID.
                    RaiseEvent OpenEntryRequest(alt.AlertID, alt.SourceID)
                Case AlmeVo.Enums.AlertEventTypes.CalendarEntryRequestGRANT, AlmeVo.Enums.AlertEventTypes.CalendarEntryRequestRevoke, AlmeVo.Enums.AlertEventTypes.CalendarEntryRequestCancelDecline, AlmeVo.Enums.AlertEventTypes.CalendarEntryRequestCanceled, AlmeVo.Enums.AlertEventTypes.CalendarEntryRequestCancelApproved, AlmeVo.Enums.AlertEventTypes.CalendarEntryRequestCancelDenied
                    RaiseEvent OpenEntryRequest(alt.AlertID, alt.SourceID)
                Case AlmeVo.Enums.AlertEventTypes.AgingReport
                    ' Unlike the lockbox and collections report branches, the aging report is
                    ' built with whatever SourceReportID the alert carries, including zero.
                    Dim rpt As New Reports.LockboxReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), alt.SourceReportID)
                    ReportGenUtility.Functions.ShowReportViewer(rpt, False)
                Case AlmeVo.Enums.AlertEventTypes.NOTE
                    ' Vendor-referenced notes go to OpenVendorNote; every other NoteRefType falls
                    ' through to OpenNote.
                    If alt.NoteRefType = AlmeVo.Enums.ObjectTypes.Vendor Then
                        RaiseEvent OpenVendorNote(alt.SourceID)
                    Else
                        RaiseEvent OpenNote(alt.SourceID)
                    End If
                Case AlmeVo.Enums.AlertEventTypes.ReplyToNote
                    If alt.NoteRefType = AlmeVo.Enums.ObjectTypes.Vendor Then
                        RaiseEvent OpenVendorNote(alt.SourceID)
                    Else
                        RaiseEvent OpenNote(alt.SourceID)
                    End If
                Case AlmeVo.Enums.AlertEventTypes.COLLECTIONCOMMENT
                    ' Collection comments use the same read-message form, but with True instead of
                    ' False as the second argument.
                    Dim rm As Alerts.frmReadMessage = New Alerts.frmReadMessage(alt, True)
                    rm.Show()
                Case AlmeVo.Enums.AlertEventTypes.CalendarGeneralReminder
                    Dim rm As Alerts.frmReadMessage = New Alerts.frmReadMessage(alt, False)
                    rm.Show()
                Case AlmeVo.Enums.AlertEventTypes.AR_ITEM_RETURNED
                    RaiseEvent OpenARReturnedItemWizard(alt.SourceID)
                Case enmEventTypes.ClientContact
                    RaiseEvent OpenClientContact(alt.SourceID, alt.ClientID)
                Case enmEventTypes.ChangeofOwner
                    RaiseEvent OpenChangeOfOwnerWizard(alt)
                Case AlmeVo.Enums.AlertEventTypes.CreditaCollections
                    ' A collections alert without a positive SourceReportID shows an error and
                    ' leaves early instead of opening an empty report.
                    If alt.SourceReportID > 0 Then
                        Dim rpt As New Reports.LockboxReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), alt.SourceReportID)
                        ReportGenUtility.Functions.ShowReportViewer(rpt, False)
                    Else
                        MsgBox("An error has occurred while creating this alert." & Environment.NewLine & Environment.NewLine & "SourceReportID = 0", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                Case enmEventTypes.AutoLockbox_MisMatch
                    RaiseEvent AutoLockboxMismatch(alt.SourceID)
                Case enmEventTypes.AutoLockbox_Failed
                    RaiseEvent AutoLockboxFailed(alt.SourceID)
                Case enmEventTypes.AutoLockbox_ZeroAmount
                    RaiseEvent AutoLockboxZeroAmount(alt.SourceID)
                Case enmEventTypes.AutoLockbox_MissingLockboxCode
                    RaiseEvent AutoLockboxMissingLockboxCode(alt.SourceID)
                Case enmEventTypes.DocumentApprovedAlert, enmEventTypes.DocumentRejectedAlert
                    RaiseEvent OpenARTransaction(alt.SourceID)
                Case enmEventTypes.Tickler_ARReturnedItem
                    RaiseEvent OpenARReturnedItemWizard(alt.SourceID)
                Case enmEventTypes.RemovePaymentGatewayProperty
                    RaiseEvent RemovePaymentGatewayProperty(alt)
                Case enmEventTypes.OpenUnit
                    RaiseEvent OpenUnit(alt.SourceID)
                Case enmEventTypes.CalendarArchitecturalReview
                    RaiseEvent OpenArchitecturalItem(alt.SourceID)
                Case enmEventTypes.Calendar_ViolationHearing, enmEventTypes.Calendar_ViolationInitialScheduleAppointment, enmEventTypes.Calendar_ViolationFinalScheduleAppointment, enmEventTypes.Calendar_ViolationInitialWalkDate, enmEventTypes.Calendar_ViolationFinalWalkDate
                    ' Violation calendar alerts are ignored when SourceID is zero or negative.
                    If alt.SourceID > 0 Then
                        RaiseEvent OpenViolation(alt.SourceID)
                    End If
                Case enmEventTypes.UploadPADs
                    ' A positive SourceID takes precedence over SourceReportID. When both are zero
                    ' or less, nothing happens.
                    If alt.SourceID > 0 Then
                        RaiseEvent OpenARReturnedItemWizard(alt.SourceID)
                    ElseIf alt.SourceReportID > 0 Then
                        Dim DocID As String = ""
                        Dim PadDocs As New List(Of Document)
                        ' Documents are looked up as attachments of an Alert object, using
                        ' SourceReportID as the owning ID.
                        PadDocs = GetDocuments(alt.SourceReportID, AlmeVo.Enums.ObjectTypes.Alert, Globals.DT)

                        For Each adoc As Document In PadDocs
                            ' DownloadObject is expected to fill adoc.Bin from the DocBLOB column
                            ' keyed by the document's ID. The first failed download ends the whole
                            ' action, so any later documents in the list are never opened.
                            If Not Globals.DT.DownloadObject(adoc.Bin, "Documents", "DocumentID", "DocBLOB", adoc.ID, DocID) Then
                                MsgBox("Error downloading the return notice.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                Exit Sub
                            Else
                                ' A successful download that leaves Bin empty skips that document
                                ' silently.
                                If Not adoc.Bin Is Nothing Then
                                    ' The name combines a 12-hour timestamp with a 32-character
                                    ' GUID, so two files written in the same second, or in the
                                    ' same hour AM and PM, still get distinct names. The path ends
                                    ' in a dot so the extension can be appended next.
                                    Dim AttachmentPath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Temp\" & Date.Now.ToString("MMddyyyyhhmmss") & "_" & Guid.NewGuid().ToString("N") & "."
                                    ' The extension is lower-cased and stripped of dots, so ".PDF"
                                    ' becomes "pdf"; an empty extension leaves the name ending in
                                    ' a bare dot.
                                    AttachmentPath &= adoc.Extension.ToLower.Replace(".", "")
                                    Using FlWr As IO.FileStream = IO.File.Create(AttachmentPath)
                                        FlWr.Write(adoc.Bin, 0, adoc.Bin.Length)
                                    End Using
                                    ' Starting a file path hands it to the application the system
                                    ' associates with that extension. The temp file is not removed
                                    ' here.
                                    Process.Start(AttachmentPath)
                                End If
                            End If
                        Next
                    End If
            End Select
        Catch ex As Exception
            ' Only the exception text is shown; the alert's state is left as it was.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

#End Region

#Region "Last Alert Date"

    ''' <summary>
    ''' Server dates on or before 1 Jan 2000 are rejected, which filters out the default date
    ''' GetServerDateTime returns on failure. LastAlertDate is only replaced by a later value, so it
    ''' never moves backwards, and errors are swallowed.
    ''' </summary>
    Private Sub UpdateLastAlertDate()
        Try
            Dim curDate As Date = GetServerDateTime()
            If curDate > New Date(2000, 1, 1) Then
                If curDate > LastAlertDate Then LastAlertDate = curDate
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' When SelectScalarObject reports failure or throws, no Return is reached and the function
    ''' yields the default Date, the year-1 minimum. A value that cannot convert to a date falls
    ''' back to the local clock instead.
    ''' </summary>
    Private Function GetServerDateTime() As Date
        Try
            Dim CmdText As String = ""
            Dim SelectParams As String = ""
            CmdText = "EXEC [GetServerDateTime]"
            Dim ValueObject As Object = Nothing
            If Globals.DT.SelectScalarObject(CmdText, ValueObject, "d", SelectParams) Then
                Try
                    Return CDate(ValueObject)
                Catch ex As Exception
                    Return Date.Now
                End Try
            End If
        Catch ex As Exception
        End Try
    End Function

#End Region

#Region "Grid"

    ''' <summary>
    ''' Returns the grid values in order: a False flag, the alert's short date, its short time, and
    ''' its text flattened to one line. Any error makes the function return Nothing.
    ''' </summary>
    Private Function GetParams(ByVal dr As DataRow) As Object()
        Try
            Dim ParamList As New ArrayList From {False}
            ParamList.Add(CDate(AlmeVo.xNullFunctions.dNull(dr("AlertDate"), 0, True)).ToShortDateString)
            ParamList.Add(CDate(AlmeVo.xNullFunctions.dNull(dr("AlertDate"), 0, True)).ToShortTimeString)
            Dim AlertText As String = AlmeVo.xNullFunctions.sNull(dr("AlertText"), 0, True)
            ' CRLF is replaced before lone CR and LF, so a Windows line break becomes one space
            ' rather than two. For example, "Due||Pay now" + CRLF + "Thanks" becomes "Due: Pay now
            ' Thanks".
            ParamList.Add(AlertText.Replace("||", ": ").Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " "))
            ' ArrayList.ToArray with a type returns a plain Array, which DirectCast turns into the
            ' Object() the caller expects.
            Return DirectCast(ParamList.ToArray(GetType(Object)), Object())
        Catch ex As Exception
        End Try
    End Function

#End Region

End Class
