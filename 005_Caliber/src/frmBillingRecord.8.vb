' Event handlers for the billing record entry form. They tidy the amount box, refresh the next
' posting date label, prepare a copy of the record for a following period, switch the amount
' labels and grid columns to suit the calculation type, mark the form as changed, and run preview
' and exception reports. Each handler wraps its body in the same MethodTimeLogger pattern: Enter,
' a Stopwatch, Fault plus rethrow on error, and a timed Log in Finally. The handlers share the
' form's state (mCurBR, State, bIsLoading, mbIsReadOnly, mbCopying). Some events are wired to more
' than one handler, so one user action can run several of them.
Imports System.Reflection
Imports CaliberData
Imports Common_Objects
Imports CommonClasses
Imports DevExpress.XtraBars
Imports AlmeVo.Enums
Imports AlmeVo.Globals
Imports AlmeVo.xNullFunctions
Imports SharedObjects
Imports ReportGenUtility

Partial Public Class frmBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Member Variables"

#End Region

    ''' <summary>
    ''' Normalises the amount when focus leaves the box. A value that decNull reads as non-zero is
    ''' rewritten with two decimals, so "12.5" becomes "12.50". A value it reads as zero empties the
    ''' box. Changing Text here raises TextChanged, which txtName_TextChanged handles, so this can
    ''' mark the form as changed.
    ''' </summary>
    Private Sub txtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.Leave
        ' The method is found by reflection from its name string and parameter types. If the
        ' method is renamed or its signature changes, the string must change too, or GetMethod
        ' returns Nothing for every logging call in the handler.
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingRecord).GetMethod("txtAmount_Leave", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "AR.Billing Entry", New Object() {sender, e}, False)
        ' Timed from here so that the duration logged in Finally covers the whole handler body.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If decNull(txtAmount.Text) <> 0 Then
                txtAmount.Text = Format(decNull(txtAmount.Text), "0.00")
            Else
                txtAmount.Text = ""
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingRecord).GetMethod("txtAmount_Leave", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            ' A bare Throw rethrows the same exception with its stack trace, after Fault has
            ' recorded it.
            Throw
        Finally
            sw.Stop()
            ' Finally runs on success, on a fault and on an early Exit Sub, so a duration is
            ' logged for every call.
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingRecord).GetMethod("txtAmount_Leave", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves both date pickers and both schedule combos, because any of them can move
    ''' the next posting date. The label shows whatever GetNextPostingDateString returns for the
    ''' current control values.
    ''' </summary>
    Private Sub dtpStart_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpStart.ValueChanged, dtpEnd.ValueChanged, cboFrequencies.SelectedIndexChanged, cboPostingDays.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingRecord).GetMethod("dtpStart_ValueChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            ' This event list overlaps txtName_TextChanged's, so the same change also runs the
            ' dirty-state logic there.
            lblNextPostingDate.Text = GetNextPostingDateString()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingRecord).GetMethod("dtpStart_ValueChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingRecord).GetMethod("dtpStart_ValueChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Proposes a copy of the loaded record for the period that follows it and shows the proposal
    ''' in frmCopyBRSettings. The new period starts the day after the current end and has the same
    ''' number of days, corrected for Feb 29. Nothing happens when no record is loaded (mCurBR is
    ''' Nothing).
    ''' </summary>
    Private Sub bbiCopy_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles bbiCopy.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingRecord).GetMethod("bbiCopy_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(ItemClickEventArgs)}, Nothing), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If mCurBR Is Nothing = False Then
                ' Round-tripping through ToShortDateString drops any time of day, so the start is
                ' midnight of the picked day.
                Dim dStart As Date = CDate(dtpStart.Value.ToShortDateString)
                ' The end is set to the last second of its day so that the whole end day falls
                ' inside the range used below.
                Dim dEnd As Date = CDate(dtpEnd.Value.ToShortDateString & " 11:59:59 PM")
                ' One is added so the count includes both the start day and the end day.
                Dim iDifference As Integer = DateDiff(DateInterval.Day, dStart, dEnd) + 1
                ' The new start is the day after the old end, again stripped to midnight.
                Dim dNewStart As Date = CDate(DateAdd(DateInterval.Day, 1, dEnd).ToShortDateString)
                Dim dNewEnd As Date = DateAdd(DateInterval.Day, iDifference, dNewStart)

                Dim iLeapDays As Integer = 0
                Dim iLeapDays2 As Integer = 0

                ' DateDiff by Year counts calendar-year boundaries, so the loop visits each
                ' calendar year the old range touches, stepping the start forward one year at a
                ' time. Feb 29 of a leap year is counted only if it lies between dStart and dEnd.
                For i As Integer = 0 To DateDiff(DateInterval.Year, dStart, dEnd)
                    Dim xDate As Date = DateAdd(DateInterval.Year, i, dStart)
                    If DateAdd(DateInterval.Day, -1, xDate) <= dEnd And Date.IsLeapYear(xDate.Year) Then
                        If dStart <= New Date(xDate.Year, 2, 29) And dEnd >= New Date(xDate.Year, 2, 29) Then
                            iLeapDays += 1
                        End If
                    End If
                Next

                ' The same Feb 29 count, taken over the proposed new range.
                For i As Integer = 0 To DateDiff(DateInterval.Year, dNewStart, dNewEnd)
                    Dim xDate As Date = DateAdd(DateInterval.Year, i, dNewStart)
                    If DateAdd(DateInterval.Day, -1, xDate) <= dNewEnd And Date.IsLeapYear(xDate.Year) Then
                        If dNewStart <= New Date(xDate.Year, 2, 29) And dNewEnd >= New Date(xDate.Year, 2, 29) Then
                            iLeapDays2 += 1
                        End If
                    End If
                Next

                ' Example: the old range contains a leap year's Feb 29, and the range after it
                ' covers only non-leap years. Then iLeapDays is 1 and iLeapDays2 is 0, so the day
                ' count drops by one and the new range spans the same calendar length, not one
                ' extra day.
                iDifference = iDifference + (iLeapDays2 - iLeapDays) ' -Add for leap date disparities
                ' The new end is iDifference - 1 days after the new start, so the new range again
                ' includes both of its end days.
                dNewEnd = DateAdd(DateInterval.Day, iDifference - 1, dNewStart)
                Dim frmCopyBRSettings As New frmCopyBRSettings(dNewStart, dNewEnd, CDec(decNull(txtAmount.Text)))

                ' Only when the user accepts does the form switch into copy mode. Cancelling
                ' leaves the loaded record and controls untouched.
                If frmCopyBRSettings.ShowDialog = Windows.Forms.DialogResult.OK Then

                    ' The source record's ID is kept in mbCopyingID before mCurBR is cleared, so
                    ' the copy can still refer to the record it came from.
                    mbCopying = True
                    mbCopyingID = mCurBR.BillingRecordID
                    ' Each of these assignments raises the change events wired above, which
                    ' refresh the next posting date label and mark the form as changed.
                    dtpStart.Value = frmCopyBRSettings.NewStartDate
                    dtpEnd.Value = frmCopyBRSettings.NewEndDate
                    txtAmount.Text = frmCopyBRSettings.NewAmount
                    ' Clearing mCurBR means the form no longer holds a loaded record. The title is
                    ' changed to show a new entry.
                    mCurBR = Nothing
                    Me.Text = "Billing Record" & " - New Entry"
                End If

            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingRecord).GetMethod("bbiCopy_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(ItemClickEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingRecord).GetMethod("bbiCopy_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(ItemClickEventArgs)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Adjusts the amount input to suit the selected calculation type. The labels go back to
    ''' "Amount:" and "$" on every change. ByPercent switches them to "Percent:" and "%". The
    ''' rounding panel appears only for a type other than ByBillingValue, ByRentalAmount and
    ''' ByPercent.
    ''' </summary>
    Private Sub cboCalcTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCalcTypes.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingRecord).GetMethod("cboCalcTypes_SelectedIndexChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            pnlRounding.Visible = False
            ' For rental clients the amount label, symbol and box are hidden first. The Static
            ' branch below shows them again, so they are visible only for that type. For other
            ' clients this handler does not change the amount controls' visibility.
            If mRentalClient Then
                Label3.Visible = False
                Label5.Visible = False
                Me.txtAmount.Visible = False
            End If

            ' With nothing selected, the rounding panel stays hidden and the labels keep their
            ' earlier text.
            If cboCalcTypes.SelectedItem Is Nothing = False Then
                Label3.Text = "Amount:"
                Label5.Text = "$"
                If CType(cboCalcTypes.SelectedItem, ListItem).Value = BillingRecordCalcTypes.ByBillingValue Then
                    pnlRounding.Visible = False
                ElseIf CType(cboCalcTypes.SelectedItem, ListItem).Value = BillingRecordCalcTypes.ByRentalAmount Then
                    pnlRounding.Visible = False
                ElseIf CType(cboCalcTypes.SelectedItem, ListItem).Value = BillingRecordCalcTypes.ByPercent Then
                    Label3.Text = "Percent:"
                    Label5.Text = "%"
                    pnlRounding.Visible = False
                Else
                    pnlRounding.Visible = True
                End If

                If CType(cboCalcTypes.SelectedItem, ListItem).Value = BillingRecordCalcTypes.[Static] Then
                    Label3.Visible = True
                    Label5.Visible = True
                    txtAmount.Visible = True
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingRecord).GetMethod("cboCalcTypes_SelectedIndexChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingRecord).GetMethod("cboCalcTypes_SelectedIndexChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Tracks unsaved edits for every editable control. It also sets which grid columns are visible
    ''' when the calculation type changes. cboCalcTypes.SelectedIndexChanged is handled here and in
    ''' cboCalcTypes_SelectedIndexChanged, so both run for one selection.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged,
                                                                                                 cboPostingCodes.SelectedIndexChanged,
                                                                                                 txtAmount.TextChanged,
                                                                                                 cboCalcTypes.SelectedIndexChanged,
                                                                                                 dtpStart.ValueChanged,
                                                                                                 dtpEnd.ValueChanged,
                                                                                                 cboFrequencies.SelectedIndexChanged,
                                                                                                 cboPostingDays.SelectedIndexChanged,
                                                                                                 txtDescription.TextChanged,
                                                                                                 cboCostCenters.SelectedIndexChanged,
                                                                                                 cboBilledItemTypes.SelectedIndexChanged,
                                                                                                 rAuto.CheckedChanged,
                                                                                                 rFixed.CheckedChanged,
                                                                                                 cboAssets.SelectedIndexChanged,
                                                                                                 chkAppend.CheckedChanged,
                                                                                                 cboTransactionAccounts.SelectedIndexChanged,
                                                                                                 chkAssessment.CheckedChanged,
                                                                                                 cboRounding.SelectedIndexChanged,
                                                                                                 rRegularAssessments.CheckedChanged,
                                                                                                 rSpecialAssessments.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingRecord).GetMethod("txtName_TextChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            ' Only the first change after loading moves State from Unchanged to Changed. Later
            ' changes skip this block because State is no longer Unchanged. Changes made while
            ' bIsLoading is True are ignored, so filling the controls does not count as an edit.
            If bIsLoading = False And Me.State = ObjectStates.Unchanged Then
                Me.State = ObjectStates.Changed
                ' A read-only form still records the change but never enables saving.
                If mbIsReadOnly = False Then
                    btnSave.Enabled = True
                    bbiSave.Enabled = True
                End If
            End If

            If sender Is cboCalcTypes Then
                ' Every added column is hidden first, so switching types never leaves another
                ' type's columns showing.
                For Each item As DataGridViewColumn In arAddedCols
                    item.Visible = False
                Next

                If cboCalcTypes.SelectedItem Is Nothing = False Then
                    Dim selVal As Integer = CType(cboCalcTypes.SelectedItem, ListItem).Value
                    Select Case selVal
                        ' Select Case takes the first case that matches. Any positive value lands
                        ' here: the three standard columns are hidden, and only the added columns
                        ' whose Tag equals the value are shown. The named cases below are reached
                        ' only for values of zero or less.
                        Case Is > 0
                            dgMain.Columns(colRentalAmount.Index).Visible = False
                            dgMain.Columns(colSQFT.Index).Visible = False
                            dgMain.Columns(colBillingValue.Index).Visible = False

                            For Each item As DataGridViewColumn In arAddedCols
                                If item.Tag = selVal Then item.Visible = True
                            Next

                        Case BillingRecordCalcTypes.SquareFoot
                            dgMain.Columns(colRentalAmount.Index).Visible = False
                            dgMain.Columns(colSQFT.Index).Visible = True
                            dgMain.Columns(colBillingValue.Index).Visible = False

                        Case BillingRecordCalcTypes.ByBillingValue
                            dgMain.Columns(colRentalAmount.Index).Visible = False
                            dgMain.Columns(colSQFT.Index).Visible = False
                            dgMain.Columns(colBillingValue.Index).Visible = True

                        Case BillingRecordCalcTypes.ByRentalAmount
                            dgMain.Columns(colRentalAmount.Index).Visible = True
                            dgMain.Columns(colSQFT.Index).Visible = False
                            dgMain.Columns(colBillingValue.Index).Visible = False

                        ' Any other value hides all three standard columns and leaves every added
                        ' column hidden.
                        Case Else
                            dgMain.Columns(colRentalAmount.Index).Visible = False
                            dgMain.Columns(colSQFT.Index).Visible = False
                            dgMain.Columns(colBillingValue.Index).Visible = False

                    End Select

                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingRecord).GetMethod("txtName_TextChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingRecord).GetMethod("txtName_TextChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    Private Sub chkRegularAssessment_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAssessment.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingRecord).GetMethod("chkRegularAssessment_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            ' The assessment options can be edited only while the checkbox is ticked. The same
            ' checkbox is also in the dirty-tracking list above.
            pnlAssessments.Enabled = chkAssessment.Checked

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingRecord).GetMethod("chkRegularAssessment_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingRecord).GetMethod("chkRegularAssessment_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Runs one of three reports, chosen in frmBRReportOptions. The record must have been saved
    ''' first. With unsaved edits the user may save first, but can also go on with what is stored.
    ''' </summary>
    Private Sub bbiPrint_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles bbiPrint.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingRecord).GetMethod("bbiPrint_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(ItemClickEventArgs)}, Nothing), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            ' This inner Try turns any report failure into a message box. The outer Fault and
            ' rethrow are then reached only if showing that message fails.
            Try

                If mCurBR Is Nothing Then
                    MsgBox("You must first save this billing record.", MsgBoxStyle.Exclamation, "Preview Error")
                    ' Exit Sub still passes through the outer Finally, so the timing is logged.
                    Exit Sub
                End If

                If Me.State <> ObjectStates.Unchanged Then
                    If MsgBox("Would you like to save your changes before proceeding?  Unsaved changes may not be properly reflected in the billing preview.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Save") = MsgBoxResult.Yes Then
                        ' SaveBillingRecord is called with True. If the user answers No, the
                        ' preview uses the stored record as it stands.
                        SaveBillingRecord(True)
                    End If
                End If

                Dim frmBRRO As New frmBRReportOptions

                If frmBRRO.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Select Case frmBRRO.BRReportOption
                        Case BillingRecordReportOptions.RecordPreview
                            With mCurBR
                                Try
                                    ' Fallback chain for the date printed on the report. First the
                                    ' freshly computed string is tried, then the label's text,
                                    ' then today when neither parses as a date.
                                    .NextPostingDate = CDate(Me.GetNextPostingDateString)
                                Catch ex As Exception
                                    Try

                                        .NextPostingDate = CDate(Me.lblNextPostingDate.Text)

                                    Catch ex2 As Exception

                                        .NextPostingDate = Date.Today

                                    End Try
                                End Try

                                Me.Cursor = Cursors.WaitCursor
                                ' DoEvents lets the wait cursor appear before the report work
                                ' blocks the UI thread.
                                Application.DoEvents()

                                Dim report As New Reports.BRPreviewReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr),
                                                                          mCurBR, .Name + " Preview Report", mCurClient.LegalName, .NextPostingDate)

                                Dim sErr As String = ""
                                ' RunReport returns False and puts its message in sErr on failure.
                                ' The cursor is reset on both paths before any message or viewer
                                ' is shown.
                                If Not report.RunReport(sErr) Then
                                    Me.Cursor = Cursors.Default
                                    Application.DoEvents()
                                    MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                Else
                                    Me.Cursor = Cursors.Default
                                    Application.DoEvents()
                                    ReportGenUtility.Functions.ShowReportViewer(report, False)
                                End If
                            End With
                        ' Same flow as the preview above, but it builds the billed items report
                        ' for mCurBR.
                        Case BillingRecordReportOptions.ItemsReport
                            With mCurBR
                                Try
                                    .NextPostingDate = CDate(Me.GetNextPostingDateString)
                                Catch ex As Exception
                                    Try

                                        .NextPostingDate = CDate(Me.lblNextPostingDate.Text)

                                    Catch ex2 As Exception

                                        .NextPostingDate = Date.Today

                                    End Try
                                End Try

                                Me.Cursor = Cursors.WaitCursor
                                Application.DoEvents()

                                Dim report As New Reports.BRItemsReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr),
                                                                        mCurBR, .Name + " Billed Item Report", mCurClient.LegalName, .NextPostingDate)

                                Dim sErr As String = ""
                                If Not report.RunReport(sErr) Then
                                    Me.Cursor = Cursors.Default
                                    Application.DoEvents()
                                    MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                Else
                                    Me.Cursor = Cursors.Default
                                    Application.DoEvents()
                                    ReportGenUtility.Functions.ShowReportViewer(report, False)
                                End If
                            End With
                        ' The exceptions report is keyed by client and run date, not by this
                        ' record. The date picker starts at today, and cancelling ends the handler
                        ' without running the report.
                        Case BillingRecordReportOptions.RunExceptions
                            Dim runDate As Date = Date.Today
                            Dim frmDatePicker As New SharedObjects.frmSelectDate("Select billing record run date.")
                            frmDatePicker.SelectedDate = runDate
                            If frmDatePicker.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                runDate = frmDatePicker.SelectedDate
                            Else
                                Exit Sub
                            End If


                            Me.Cursor = Cursors.WaitCursor
                            Application.DoEvents()
                            ' The client's ID and legal name come from mCurClient. The Globals.DT
                            ' connection settings and user are passed as for the other two
                            ' reports.
                            Dim report As New Reports.BRExceptions(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr),
                                                                   runDate, "Billing Record Exceptions", mCurClient.ClientID, mCurClient.LegalName)

                            Dim sErr As String = ""
                            If Not report.RunReport(sErr) Then
                                Me.Cursor = Cursors.Default
                                Application.DoEvents()
                                MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Else
                                Me.Cursor = Cursors.Default
                                Application.DoEvents()
                                ReportGenUtility.Functions.ShowReportViewer(report, False)
                            End If

                    End Select
                End If

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingRecord).GetMethod("bbiPrint_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(ItemClickEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingRecord).GetMethod("bbiPrint_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(ItemClickEventArgs)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    Private Sub tsbViewRunHistory_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingRecord).GetMethod("tsbViewRunHistory_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingRecord).GetMethod("tsbViewRunHistory_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingRecord).GetMethod("tsbViewRunHistory_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

End Class
