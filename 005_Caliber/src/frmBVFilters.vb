' Filter panel that turns a batch-type combo, a date-range combo and two date pickers into
' DateRangeChanged and BatchTypeChanged events for its host. Load fills the batch types, sets
' default selections and dates, then clears bIsLoading so the change handlers start raising
' events. Date-range indexes 1 to 6 are preset ranges computed by ComputeDates. Index 7 takes both
' pickers as they are. Index 8 runs from the start picker to the end of today.
Imports AlmeVo

Public Class frmBVFilters

    Public Event DateRangeChanged(ByVal iType As Integer, ByVal dStart As Date, ByVal dEnd As Date)
    Public Event BatchTypeChanged(ByVal li As Common_Objects.ListItem)

    ''' <summary>
    ''' Every change handler checks this flag, so the defaults set during Load raise no events; if
    ''' Load throws before clearing it, the empty Catch leaves it True.
    ''' </summary>
    Dim bIsLoading As Boolean = True

    Dim mSince90Days As Boolean = False
    ''' <summary>
    ''' Read only in Load, so it must be set before the form is shown; True selects index 8 with a
    ''' start 90 days back, otherwise index 0 starting today.
    ''' </summary>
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
            ' Index 0 is the "All" entry that LoadBatchTypes always adds first, even when the
            ' query fails.
            cboBatchTypes.SelectedIndex = 0
            If mSince90Days Then
                ' Setting the index fires cboDateRanges_SelectedIndexChanged, which only adjusts
                ' visibility here because bIsLoading is still True.
                cboDateRanges.SelectedIndex = 8
                ' DateTime.Now keeps the current time of day, unlike Today.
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

    ''' <summary>
    ''' Rebuilds the list with a synthetic "All" item of value 0 ahead of one item per row from the
    ''' LoadBatchTypes procedure; on failure the error is shown and only "All" remains.
    ''' </summary>
    Private Sub LoadBatchTypes()
        Dim ds As New DataSet
        Dim sError As String = ""
        Dim li As New Common_Objects.ListItem
        Dim sProc As String = ""

        cboBatchTypes.Items.Clear()

        li.Text = "All"
        li.Value = 0
        cboBatchTypes.Items.Add(li)

        sProc = "EXEC LoadBatchTypes"
        If Not DT.SelectFill(sProc, "BT", ds, sError) Then
            MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Else
            For Each dr As DataRow In ds.Tables("BT").Rows
                li = New Common_Objects.ListItem(xNullFunctions.sNull(dr("BatchType"), 0, True), xNullFunctions.iNull(dr("BatchTypeID"), 0, True))
                cboBatchTypes.Items.Add(li)
            Next
        End If
    End Sub

    Private Sub cboDateRanges_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDateRanges.SelectedIndexChanged
        Dim dStart As Date
        Dim dEnd As Date

        ' Visibility is keyed on the item text rather than the index.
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
            lblStart.Text = "Start Date:"
            lblEnd.Visible = False
            dtpStart.Visible = False
            dtpEnd.Visible = False
        End If

        If Not bIsLoading Then
            ' Assigning the pickers fires their ValueChanged handlers, which compute the same
            ' range and raise DateRangeChanged again; this stops once the values stop changing.
            If cboDateRanges.SelectedIndex > 0 And cboDateRanges.SelectedIndex < 7 Then
                ComputeDates(dStart, dEnd)
                dtpStart.Value = dStart
                dtpEnd.Value = dEnd
            ElseIf cboDateRanges.SelectedIndex = 7 Then
                dStart = dtpStart.Value
                dEnd = dtpEnd.Value
            ElseIf cboDateRanges.SelectedIndex = 8 Then
                dStart = dtpStart.Value
                ' The string is converted to a Date under the current culture, e.g. a date of
                ' today plus " 11:59:59 PM" gives the last second of today.
                dEnd = (Today.ToShortDateString & " 11:59:59 PM")
            End If

            ' For index 0 no branch runs, so both dates are sent as the default Date value.
            RaiseEvent DateRangeChanged(cboDateRanges.SelectedIndex, dStart, dEnd)
        End If
    End Sub

    ''' <summary>
    ''' Fills both dates through ByRef according to the current index; index 0 or 7 leaves them
    ''' untouched, and case 8 sets only the end.
    ''' </summary>
    Private Sub ComputeDates(ByRef dStart As Date, ByRef dEnd As Date)
        Select Case cboDateRanges.SelectedIndex
            Case 1
                ' this month
                SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.ThisMonth, dStart, dEnd)
            Case 2
                ' this quarter
                SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.ThisQuarter, dStart, dEnd)
            Case 3
                ' this year
                SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.ThisYear, dStart, dEnd)
            Case 4
                ' last month
                SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.LastMonth, dStart, dEnd)
            Case 5
                ' last quarter
                SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.LastQuarter, dStart, dEnd)
            Case 6
                ' last year
                SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.LastYear, dStart, dEnd)
            Case 8
                dEnd = (Today.ToShortDateString & " 11:59:59 PM")
        End Select
    End Sub

    ''' <summary>
    ''' The argument is the selected ListItem, whose Value is 0 for "All" or the BatchTypeID
    ''' otherwise.
    ''' </summary>
    Private Sub cboBatchTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBatchTypes.SelectedIndexChanged
        If Not bIsLoading Then
            RaiseEvent BatchTypeChanged(cboBatchTypes.SelectedItem)
        End If
    End Sub

    ''' <summary>
    ''' Same logic as the combo handler; under a preset index, editing a picker snaps both pickers
    ''' back to the computed range.
    ''' </summary>
    Private Sub dtpStart_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpStart.ValueChanged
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

    ''' <summary>
    ''' Mirrors dtpStart_ValueChanged, so either picker produces the same event for a given index.
    ''' </summary>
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
