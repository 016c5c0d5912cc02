' Works out, for the billing record being edited on the form, when it should next post and whether
' it may run now, and fills the form's item grid from the database. GetNextPostingDateString reads
' the start and end pickers, the frequency and posting-day combos and the current record mCurBR.
' It steps a posting schedule forward from the start date until it brackets today, then asks
' stored procedures or a database function whether a scheduled date has already run. It reports
' through its return string and by setting the shared fields bIsEligible and NotEligibleReason.
' LoadBillingRecordItems needs mCurBR set and rebuilds both mCurBR.Items and the grid rows from
' two stored-procedure result sets.
Imports Caliber.Hydra
Imports Caliber.Validation
Imports Caliber.Common_Objects
Imports Caliber.Calendar
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.Reflection
Imports Caliber.ARClasses
Imports Caliber.Alerts
Imports Caliber.BillingRegister
Imports Caliber.Notes
Imports Caliber.Integrations

Partial Public Class frmBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Class Members"
    ''' <summary>
    ''' Returns a short date string when a date can be named, otherwise "Undetermined", "Last Run
    ''' Complete" or "Expired". Callers also read bIsEligible and NotEligibleReason, which this
    ''' method sets along the way. Any exception inside the Try ends in "Undetermined".
    ''' </summary>
    Public Function GetNextPostingDateString() As String
        Using logger = LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod, "AR.Billing Entry")

            Try
                Dim sql As String = ""
                ' One-time records skip all the schedule math and post today.
                If bIsOneTime Then Return Date.Today.ToShortDateString
                Dim ErrMsg As String = ""
                Dim RetVal As String = "Undetermined"
                ' Time parts are stripped from both pickers, and written back to the controls, so
                ' the equality and range tests below compare against schedule dates built at
                ' midnight.
                dtpStart.Value = New Date(dtpStart.Value.Year, dtpStart.Value.Month, dtpStart.Value.Day, 0, 0, 0)
                dtpEnd.Value = New Date(dtpEnd.Value.Year, dtpEnd.Value.Month, dtpEnd.Value.Day, 0, 0, 0)

                ' The empty-date value from dNull marks "no date found yet", and later branches
                ' test against it.
                Dim LastExecDate As Date = dNull(Nothing, 0, True)
                Dim NextPostDate As Date
                ' If start and end dates match, or no frequency or posting day is chosen, nothing
                ' is computed and "Undetermined" is returned.
                If dtpStart.Value <> dtpEnd.Value And cboFrequencies.SelectedIndex >= 0 And cboPostingDays.SelectedIndex >= 0 Then
                    ' First scheduled posting: if the start day is on or before the posting day,
                    ' it falls in the start month, e.g. start 3/10 with posting day 15 gives 3/15.
                    If DatePart(DateInterval.Day, dtpStart.Value) <= iNull(cboPostingDays.SelectedItem, 0, True) Then
                        NextPostDate = CDate(dtpStart.Value.Month & "/" & iNull(cboPostingDays.SelectedItem, 0, True) & "/" & dtpStart.Value.Year)
                    Else
                        ' Otherwise it moves one full period past the start month, e.g. start
                        ' 3/20, posting day 15, quarterly gives 6/15. The date is built as a
                        ' month/day/year string, so a posting day past the month's end makes CDate
                        ' throw and the method returns "Undetermined".
                        Dim new_month As Date = DateAdd(DateInterval.Month, 1, dtpStart.Value)
                        Select Case cboFrequencies.SelectedIndex
                            Case 0  'Monthly
                                new_month = DateAdd(DateInterval.Month, 1, dtpStart.Value)
                            Case 1  'Quarterly
                                new_month = DateAdd(DateInterval.Month, 3, dtpStart.Value)
                            Case 2  'Semi-Annually
                                new_month = DateAdd(DateInterval.Month, 6, dtpStart.Value)
                            Case Else   'Annually
                                new_month = DateAdd(DateInterval.Year, 1, dtpStart.Value)
                        End Select
                        NextPostDate = CDate(new_month.Month & "/" & iNull(cboPostingDays.SelectedItem, 0, True) & "/" & new_month.Year)
                    End If

                    ' An unsaved record gets only the computed first posting date back and is
                    ' marked ineligible.
                    If mCurBR Is Nothing Then
                        bIsEligible = False
                        NotEligibleReason = "This is a new billing record and must be saved first."
                        Return NextPostDate
                    End If
                    'Now let's get the last posting date on record
                    '   Staring with the next posting date figured earlier, just look back at
                    '   the last billing frequency instances to get our last posting date
                    Dim lookbackdate As Date
                    ' Starting one period before the first posting date lets the loop below land
                    ' on the first posting date itself.
                    Select Case cboFrequencies.SelectedIndex
                        Case 0  'Monthly
                            lookbackdate = DateAdd(DateInterval.Month, -1, NextPostDate)
                        Case 1  'Quarterly
                            lookbackdate = DateAdd(DateInterval.Month, -3, NextPostDate)
                        Case 2  'Semi-Annually
                            lookbackdate = DateAdd(DateInterval.Month, -6, NextPostDate)
                        Case Else   'Annually
                            lookbackdate = DateAdd(DateInterval.Year, -1, NextPostDate)
                    End Select
                    Dim tmpDate As Date
                    ' Walks the schedule forward until it passes today. tmpDate keeps the last
                    ' date on or before today, and nextdate becomes the first one after it.
                    ' Example, monthly from 3/15 with today 5/20: 2/15, 3/15, 4/15, 5/15, 6/15,
                    ' giving lookbackdate 5/15 and nextdate 6/15. If even the first value is after
                    ' today, the loop never runs and tmpDate stays at Date's default value.
                    Do While Today >= lookbackdate
                        tmpDate = lookbackdate
                        Select Case cboFrequencies.SelectedIndex
                            Case 0 : lookbackdate = DateAdd(DateInterval.Month, 1, lookbackdate)
                            Case 1 : lookbackdate = DateAdd(DateInterval.Month, 3, lookbackdate)
                            Case 2 : lookbackdate = DateAdd(DateInterval.Month, 6, lookbackdate)
                            Case Else : lookbackdate = DateAdd(DateInterval.Year, 1, lookbackdate)
                        End Select
                    Loop
                    Dim nextdate As Date = lookbackdate
                    lookbackdate = tmpDate

                    Dim lCount As Integer = 0
                    ' Saved records with a positive ID defer to the database function
                    ' GetBillingRecordEligibility, passing frequency, posting day, the range and
                    ' today. The ElseIf branches after this one apply only when the ID is zero or
                    ' less.
                    If mCurBR.BillingRecordID > 0 Then
                        sql = "SELECT dbo.[GetBillingRecordEligibility] (" & iNull(mCurBR.BillingRecordID, 1, True) & "," & iNull(mCurBR.Frequency, 1, True) & "," & iNull(mCurBR.PostingDay, 1, True) & "," & dNull(dtpStart.Value, 1, True) & "," & dNull(dtpEnd.Value, 1, True) & "," & dNull(Date.Today, 1, True) & ", 0 )"
                        ' On a reported failure the error is shown and "Undetermined" is returned.
                        If Not DT.SelectScalarObject(sql, LastExecDate, "dNull", ErrMsg) Then
                            MsgBox(ErrMsg, vbExclamation, gBrandName)
                            Return RetVal
                        End If
                        ' A LastExecDate after 1/1/2001 counts as a real eligible date; anything
                        ' earlier leaves eligibility to the later checks.
                        If LastExecDate > CDate("1/1/2001") Then
                            bIsEligible = True
                        End If
                    ElseIf lookbackdate >= dtpStart.Value And lookbackdate <= dtpEnd.Value Then
                        ' The latest scheduled date on or before today lies inside the range, so
                        ' it is eligible if GetBillingRunCount finds no run on it.
                        sql = "EXEC GetBillingRunCount " & iNull(mCurBR.BillingRecordID, 1, True) & ", " & dNull(lookbackdate, 1, True)
                        DT.SelectScalarInteger(sql, lCount, ErrMsg)
                        If lCount = 0 Then
                            LastExecDate = lookbackdate
                            bIsEligible = True
                        End If
                    ElseIf lookbackdate < dtpStart.Value And nextdate >= dtpStart.Value Then
                        ' The latest date precedes the range but the next one is on or after its
                        ' start, so the next date is checked for an earlier run instead.
                        sql = "EXEC GetBillingRunCount " & iNull(mCurBR.BillingRecordID, 1, True) & ", " & dNull(nextdate, 1, True)
                        DT.SelectScalarInteger(sql, lCount, ErrMsg)
                        If lCount = 0 Then
                            LastExecDate = nextdate
                            bIsEligible = True
                        End If
                    ElseIf lookbackdate < dtpStart.Value Then
                        'out of date range on the low end, this must mean the next nextdate we
                        'just calc'd is the only viable run date.
                        LastExecDate = NextPostDate
                        ' The schedule sits before the range with nothing later found, so the
                        ' first posting date is recorded but is not yet runnable.
                        bIsEligible = False
                    End If

                    ' No date found yet and the upcoming date is in range: it becomes the run date
                    ' if it has not run. If it has run, the date one period later is recorded as
                    ' ineligible when it still falls in range.
                    If LastExecDate = dNull(Nothing, 0, True) And nextdate >= dtpStart.Value And nextdate <= dtpEnd.Value Then
                        lCount = 0
                        sql = "EXEC GetBillingRunCount " & iNull(mCurBR.BillingRecordID, 1, True) & ", " & dNull(nextdate, 1, True)
                        DT.SelectScalarInteger(sql, lCount, ErrMsg)
                        If lCount = 0 Then
                            LastExecDate = nextdate
                            bIsEligible = True
                        Else
                            Dim pday As Date
                            Select Case cboFrequencies.SelectedIndex
                                Case 0 : pday = DateAdd(DateInterval.Month, 1, nextdate)
                                Case 1 : pday = DateAdd(DateInterval.Month, 3, nextdate)
                                Case 2 : pday = DateAdd(DateInterval.Month, 6, nextdate)
                                Case Else : pday = DateAdd(DateInterval.Year, 1, nextdate)
                            End Select
                            If pday >= dtpStart.Value And pday <= dtpEnd.Value Then
                                LastExecDate = pday
                                bIsEligible = False
                            End If
                        End If

                    ElseIf lCount = 0 And LastExecDate = dNull(Nothing, 0, True) And nextdate > dtpEnd.Value Then
                        ' No date found, no run counted, and the schedule has passed the end date,
                        ' so the last scheduled date before today is kept for the status checks
                        ' below.
                        LastExecDate = lookbackdate
                        bIsEligible = False
                    End If

                    If bIsEligible Then Return LastExecDate.ToShortDateString

                    ' For an ineligible record, the status text depends on where LastExecDate
                    ' ended up against the range. A date inside the range is returned with a "too
                    ' soon" reason, and one after it reads as expired.
                    If LastExecDate = dNull(Nothing, 0, True) And nextdate > dtpEnd.Value Then
                        NotEligibleReason = "The last run for this billing record has occurred."
                        Return "Last Run Complete"
                    ElseIf LastExecDate = dNull(Nothing, 0, True) Then
                        NotEligibleReason = "Unable to determine eligibility."
                        Return "Undetermined"
                    ElseIf LastExecDate >= dtpStart.Value And LastExecDate <= dtpEnd.Value Then
                        NotEligibleReason = "It's too soon to run this billing record."
                        Return LastExecDate.ToShortDateString
                    ElseIf LastExecDate > dtpEnd.Value Then
                        NotEligibleReason = "This billing record has expired."
                        Return "Expired"
                    Else
                        NotEligibleReason = "Unable to determine eligibility."
                        Return "Undetermined"
                    End If
                Else
                    Return RetVal
                End If
            Catch ex As Exception
                'nothing we can do
            End Try
            ' Reached when the Try ends in an exception, which is swallowed.
            Return "Undetermined"

        End Using
    End Function

    ''' <summary>
    ''' Rebuilds mCurBR.Items and the dgMain rows for the current record, so mCurBR must be set. If
    ''' either query fails, the error is shown and the grid and item list are left as they were.
    ''' </summary>
    Private Sub LoadBillingRecordItems()
        Using logger = LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod, "AR.Billing Entry")

            Dim ds As New DataSet
            Dim sql As String = ""
            Dim ErrMsg As String = ""

            sql = "EXEC LoadBillingRecordItems " & iNull(mCurBR.BillingRecordID, 1, True) & ", " & iNull(mCurBR.BilledItemType, 1, True)

            If Not DT.SelectFill(sql, "BR", ds, ErrMsg) Then
                MsgBox(ErrMsg, vbExclamation, gBrandName)
                Exit Sub
            End If
            ' Per-client field rows go into table BRIF of the same DataSet, which each row tag
            ' receives whole.
            sql = "EXEC [LoadUnitBillingRecordItemFields] " & iNull(mCurBR.ClientID, 1, True)
            If Not DT.SelectFill(sql, "BRIF", ds, ErrMsg) Then
                MsgBox(ErrMsg, vbExclamation, gBrandName)
                Exit Sub
            End If
            ' Clearing happens only after both loads succeed.
            dgMain.Rows.Clear()
            mCurBR.Items.Clear()

            For Each r As DataRow In ds.Tables("BR").Rows
                Dim newRow As New DataGridViewRow
                Dim tag As New BillingRecordTag(
                        iNull(r.Item("ItemID"), 0, True),
                        iNull(r.Item("BillableSQFT"), 0, True),
                        decNull(r.Item("BillingValue"), 0, True, Nothing),
                        decNull(r.Item("RentalAmount"), 0, True, Nothing),
                        ds
                        )
                newRow.Tag = tag
                ' Every item ID is tracked in mCurBR.Items, but grid rows are built only when the
                ' first billed-item type is selected. For other types the row and its tag are
                ' discarded.
                mCurBR.Items.Add(iNull(r.Item("ItemID"), 0, True))
                If GetComboBoxSelectedIndex_THREADSAFE(cboBilledItemTypes) = 0 Then
                    Dim vals As New ArrayList
                    vals.Add(sNull(r.Item("GroupName"), 0, True))
                    vals.Add(sNull(r.Item("LotNumber"), 0, True))
                    ' Address2 is appended after a space only when it is non-empty, e.g. "12 Main
                    ' St" and "Suite 4" give "12 Main St Suite 4".
                    vals.Add(sNull(r.Item("Address1"), 0, True) & IIf(sNull(r.Item("Address2"), 0, True) <> "", " " & sNull(r.Item("Address2"), 0, True), ""))
                    vals.Add(sNull(r.Item("UnitNumber"), 0, True))
                    ' Only the first column with a Tag contributes a cell: its percent field's
                    ' ParamValue, or an empty string when the tag has no such field. Both branches
                    ' leave the loop.
                    For Each col As DataGridViewColumn In dgMain.Columns
                        If col.Tag IsNot Nothing Then
                            Dim tmpField As BRPercentField = tag.GetPercentField(col.Tag)
                            If tmpField IsNot Nothing Then
                                vals.Add(tmpField.ParamValue.ToString)
                                Exit For
                            Else
                                vals.Add("")
                                Exit For
                            End If
                        End If
                    Next
                    ' Cell values are added in grid column order, so this list must stay aligned
                    ' with dgMain's columns.
                    vals.Add(tag.SQFT)
                    vals.Add(decNull(r.Item("BillingValue"), 0, True, Nothing))
                    ' The rental amount goes in as text formatted with a dollar sign, while square
                    ' footage and billing value stay numeric.
                    vals.Add(FormatCurrency(decNull(r.Item("RentalAmount"), 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                    Dim arr() As Object = vals.ToArray(GetType(Object))
                    CreateDGRow_THREADSAFE(dgMain, newRow, arr)
                    AddDGRow_THREADSAFE(dgMain, newRow)
                End If

            Next
        End Using

    End Sub


#End Region

End Class
