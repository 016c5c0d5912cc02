Imports AlmeVo

Public Class frmBVFilters

    ''' <summary>
    ''' iType is the date range combo index, 0 to 8.
    ''' </summary>
    Public Event DateRangeChanged(ByVal iType As Integer, ByVal dStart As Date, ByVal dEnd As Date)
    ''' <summary>
    ''' A Value of 0 means "All".
    ''' </summary>
    Public Event BatchTypeChanged(ByVal li As Common_Objects.ListItem)

    ''' <summary>
    ''' Stays True until Load finishes, so the selections made during Load raise no events; if Load
    ''' throws, it stays True and the control never raises either event.
    ''' </summary>
    Dim bIsLoading As Boolean = True

    Dim mSince90Days As Boolean = False
    Public Property PreSelectSince90Days() As Boolean
        Get
            Return mSince90Days
        End Get
        Set(ByVal value As Boolean)
            mSince90Days = value
        End Set
    End Property

    Private Sub frmBVFilters_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            LoadBatchTypes()
            cboBatchTypes.SelectedIndex = 0
            ' PreSelectSince90Days must be set before Load to take effect. Index 8 is "Since".
            If mSince90Days Then
                cboDateRanges.SelectedIndex = 8
                ' This uses Now, so the 90-day start keeps the current time of day.
                dtpStart.Value = DateTime.Now.AddDays(-90)
            Else
                cboDateRanges.SelectedIndex = 0
                dtpStart.Value = Today
            End If

            dtpEnd.Value = Today

            bIsLoading = False
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LoadBatchTypes()
        Dim ds As New DataSet
        Dim sError As String = ""
        Dim li As New Common_Objects.ListItem
        Dim sProc As String = ""

        ' Clearing first keeps a repeated load from duplicating items.
        cboBatchTypes.Items.Clear()

        ' "All" (Value 0) always sits at index 0, which Load selects.
        li.Text = "All"
        li.Value = 0
        cboBatchTypes.Items.Add(li)

        sProc = "EXEC LoadBatchTypes"
        DT.SelectFill(sProc, "BT", ds, sError)
        If ds.Tables IsNot Nothing Then
            For Each dr As DataRow In ds.Tables("BT").Rows
                li = New Common_Objects.ListItem(xNullFunctions.sNull(dr("BatchType"), 0, True), xNullFunctions.iNull(dr("BatchTypeID"), 0, True))
                cboBatchTypes.Items.Add(li)
            Next
        End If
    End Sub

    Private Sub cboDateRanges_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDateRanges.SelectedIndexChanged
        Dim dStart As Date
        Dim dEnd As Date

        If cboDateRanges.SelectedItem = "Date Range" Then
            lblStart.Visible = True
            lblStart.Text = "Start Date:"
            lblEnd.Visible = True
            dtpStart.Visible = True
            dtpEnd.Visible = True
        ElseIf cboDateRanges.SelectedItem = "Since" Then
            lblStart.Visible = True
            lblStart.Text = "Since:"
            lblEnd.Visible = False
            dtpStart.Visible = True
            dtpEnd.Visible = False
        Else
            lblStart.Visible = False
            ' Restores the label that "Since" renamed.
            lblStart.Text = "Start Date:"
            lblEnd.Visible = False
            dtpStart.Visible = False
            dtpEnd.Visible = False
        End If

        If Not bIsLoading Then
            ' Index 1 to 6 are the presets, 7 is "Date Range" and 8 is "Since", matching the
            ' designer item order. "All" (0) leaves dStart and dEnd at the default Date, 1/1/0001.
            If cboDateRanges.SelectedIndex > 0 And cboDateRanges.SelectedIndex < 7 Then
                ComputeDates(dStart, dEnd)
                dtpStart.Value = dStart
                dtpEnd.Value = dEnd
            ElseIf cboDateRanges.SelectedIndex = 7 Then
                dStart = dtpStart.Value
                dEnd = dtpEnd.Value
            ElseIf cboDateRanges.SelectedIndex = 8 Then
                dStart = dtpStart.Value
                ' "Since" runs to the last second of today, not to the value of dtpEnd.
                dEnd = (Today.ToShortDateString & " 11:59:59 PM")
            End If

            RaiseEvent DateRangeChanged(cboDateRanges.SelectedIndex, dStart, dEnd)
        End If
    End Sub

    Private Sub ComputeDates(ByRef dStart As Date, ByRef dEnd As Date)
        ' Month numbers for quarters, starting with Q1 = 1, Q2 = 4, etc..
        Dim Q1 As Integer = 1
        Dim Q2 As Integer = Q1 + 3
        Dim Q3 As Integer = Q2 + 3
        Dim Q4 As Integer = Q3 + 3

        ' Get the current quarter's first month, by default this is some month,
        ' and will be recomputed below once I know which quarter we're in.
        Dim month As Integer = 1

        Select Case cboDateRanges.SelectedIndex
            Case 1
                ' this month
                dStart = New Date(Today.Year, Today.Month, 1)
                ' One second before the next month start gives the last second of this month. For
                ' example, a start of 3/1 gives an end of 3/31 11:59:59 PM.
                dEnd = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Month, 1, dStart))
            Case 2
                ' this quarter
                month = GetCurrentQuarter(Q1, Q2, Q3, Q4)
                ' With quarters starting at 1, 4, 7 and 10, month never exceeds 10, so this always
                ' uses the current year.
                dStart = New Date(If(month > 10, Today.Year - 1, Today.Year), month, 1)
                dEnd = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Month, 3, dStart))
            Case 3
                ' this year
                dStart = New Date(Today.Year, 1, 1)
                dEnd = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Year, 1, dStart))
            Case 4
                ' last month
                dStart = DateAdd(DateInterval.Month, -1, New Date(Today.Year, Today.Month, 1))
                dEnd = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Month, 1, dStart))
            Case 5
                ' last quarter
                month = GetCurrentQuarter(Q1, Q2, Q3, Q4)
                month -= 3
                If month <= 0 Then month += 12
                ' Only a wrapped month (Q1 minus 3 gives 10) falls in the previous year. For
                ' example, in February: 1 - 3 + 12 = 10, so the range is 10/1 of last year to
                ' 12/31 11:59:59 PM.
                dStart = New Date(If(month >= 10, Today.Year - 1, Today.Year), month, 1)
                dEnd = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Month, 3, dStart))
            Case 6
                ' last year
                dStart = DateAdd(DateInterval.Year, -1, New Date(Today.Year, 1, 1))
                dEnd = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Year, 1, dStart))
            Case 8
                dEnd = (Today.ToShortDateString & " 11:59:59 PM")
        End Select
    End Sub

    Private Function GetCurrentQuarter(ByVal q1 As Integer, ByVal q2 As Integer, ByVal q3 As Integer, ByVal q4 As Integer) As Integer
        ' Get the current month (from Today's date).
        ' I deal with the modulus 12 (MOD 12) figures here because
        ' when April 1 comes around, the current_month variable
        ' gets set to 4, but without scaling the months that follow
        ' in the first or second quarters, we won't have nice neat
        ' ranges.  For example, the second quarter would be 4 to 6
        ' or 13 to 15 if we didn't scale it correctly.  Using MOD 12
        ' gets it back into the 1 - 12 numbers that we want.
        Dim current_month As Integer

        current_month = Today.Month
        If current_month < q1 Then
            current_month += 12
        End If

        If current_month >= q1 And current_month < q2 Then
            ' Returns 1, 4, 7 or 10. For example, May (5) falls in [4, 7) and returns 4.
            GetCurrentQuarter = q1 Mod 12
        ElseIf current_month >= q2 And current_month < q3 Then
            GetCurrentQuarter = q2 Mod 12
        ElseIf current_month >= q3 And current_month < q4 Then
            GetCurrentQuarter = q3 Mod 12
        Else
            GetCurrentQuarter = q4 Mod 12
        End If
    End Function

    Private Sub cboBatchTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBatchTypes.SelectedIndexChanged
        If Not bIsLoading Then
            RaiseEvent BatchTypeChanged(cboBatchTypes.SelectedItem)
        End If
    End Sub

    Private Sub dtpStart_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpStart.ValueChanged
        Dim dStart As Date
        Dim dEnd As Date

        If Not bIsLoading Then
            If cboDateRanges.SelectedIndex > 0 And cboDateRanges.SelectedIndex < 7 Then
                ComputeDates(dStart, dEnd)
                ' For a preset, the pickers are overwritten with the computed range, so a manual
                ' edit does not stick.
                dtpStart.Value = dStart
                dtpEnd.Value = dEnd
            ElseIf cboDateRanges.SelectedIndex = 7 Then
                dStart = dtpStart.Value
                dEnd = dtpEnd.Value
            ElseIf cboDateRanges.SelectedIndex = 8 Then
                dStart = dtpStart.Value
                dEnd = (Today.ToShortDateString & " 11:59:59 PM")
            End If

            RaiseEvent DateRangeChanged(cboDateRanges.SelectedIndex, dStart, dEnd)
        End If
    End Sub

    Private Sub dtpEnd_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEnd.ValueChanged
        Dim dStart As Date
        Dim dEnd As Date

        If Not bIsLoading Then
            If cboDateRanges.SelectedIndex > 0 And cboDateRanges.SelectedIndex < 7 Then
                ComputeDates(dStart, dEnd)
                dtpStart.Value = dStart
                dtpEnd.Value = dEnd
            ElseIf cboDateRanges.SelectedIndex = 7 Then
                dStart = dtpStart.Value
                dEnd = dtpEnd.Value
            ElseIf cboDateRanges.SelectedIndex = 8 Then
                dStart = dtpStart.Value
                dEnd = (Today.ToShortDateString & " 11:59:59 PM")
            End If

            RaiseEvent DateRangeChanged(cboDateRanges.SelectedIndex, dStart, dEnd)
        End If
    End Sub

End Class
