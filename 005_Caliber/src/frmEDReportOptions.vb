' Gathers a date range and a set of active clients, then runs an escrow documents report and shows
' it in a shared report viewer. On load, a checked list is filled with active clients. Clicking
' Run checks the selection, then calls GetStartEndDates and GetClientIDString to fill the three
' form-level fields that the report constructor reads, so both must run before the report is
' built. If RunReport fails, its error text is shown and no viewer opens.
Imports Common_Objects
Imports ControlsLib
Imports SharedObjects
Imports CaliberData
Imports AlmeVo
Imports AlmeVo.Globals

Public Class frmEDReportOptions

    ''' <summary>
    ''' StartDate, EndDate and ClientIDString are set only by GetStartEndDates and
    ''' GetClientIDString, and they carry the user's choices into the report constructor in
    ''' btnRun_Click.
    ''' </summary>
    Private StartDate As DateTime
    Private EndDate As DateTime
    ''' <summary>
    ''' Holds a filter on c.ClientID, such as "(c.ClientID = 3 OR c.ClientID = 7)", or "(1 = 1)"
    ''' when no listed client is unchecked.
    ''' </summary>
    Private ClientIDString As String

    Private Sub frmEDReportOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadClients()
    End Sub

    Private Sub frmBG_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub frmBG_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        Me.Invalidate()
    End Sub

    Private Sub LoadClients()
        Dim C As Client
        Dim dtExisting As DataSet

        dtExisting = New DataSet

        clstClients.Items.Clear()

        ' Only active clients are listed, and each starts checked, so a default run covers all of
        ' them.
        For Each C In Globals.gCore.Clients
            If C.IsActive Then
                clstClients.Items.Add(C, True)
            End If
        Next C

    End Sub

    Private Sub rSince_CheckedChanged(sender As Object, e As EventArgs) Handles rSince.CheckedChanged
        Me.dpSince.Enabled = rSince.Checked
    End Sub

    Private Sub rBetween_CheckedChanged(sender As Object, e As EventArgs) Handles rBetween.CheckedChanged
        Me.dpStart.Enabled = rBetween.Checked
        Me.dpEnd.Enabled = rBetween.Checked
    End Sub

    Private Sub pbSelectAll_Click(sender As Object, e As EventArgs) Handles pbSelectAll.Click
        Dim i As Integer
        For i = 0 To clstClients.Items.Count - 1
            clstClients.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub pbDeselectAll_Click(sender As Object, e As EventArgs) Handles pbDeselectAll.Click
        Dim i As Integer
        For i = 0 To clstClients.Items.Count - 1
            clstClients.SetItemChecked(i, False)
        Next
    End Sub

    Private Sub btnRun_Click(sender As Object, e As EventArgs) Handles btnRun.Click
        Dim strReportTitle As String
        Dim strError As String
        Dim Report As Reports.EscrowDocsReport

        ' The check applies only when the list has items. With no active clients the report still
        ' runs, and GetClientIDString yields "(1 = 1)" because 0 is not greater than 0.
        If clstClients.Items.Count > 0 And clstClients.CheckedItems.Count = 0 Then
            MsgBox("Please select at least one client.", MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        GetStartEndDates()
        GetClientIDString()

        strReportTitle = "Escrow Documents Report"
        strError = String.Empty

        Report = New Reports.EscrowDocsReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), _
            StartDate, EndDate, ClientIDString, strReportTitle)

        Cursor = Cursors.WaitCursor
        Cursor.Show()
        ' Lets the wait cursor appear before RunReport blocks the UI thread.
        Application.DoEvents()

        If Not Report.RunReport(strError) Then

            Cursor = Cursors.Default
            Cursor.Show()

            MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        Cursor = Cursors.Default
        Cursor.Show()

        ReportGenUtility.ShowReportViewer(Report, False)

        Application.DoEvents()
        ReportGenUtility.SRV.BringToFront()

    End Sub

    ''' <summary>
    ''' The first checked option in this order decides the range, and if none is checked the fields
    ''' keep their earlier values. Most branches end at 11:59:59 PM of the last day, so that whole
    ''' day is included.
    ''' </summary>
    Private Sub GetStartEndDates()

        If rAll.Checked Then
            StartDate = CDate(xNullFunctions.dNull(Nothing, 0, True))
            EndDate = CDate(Today.ToShortDateString & " 11:59:59 PM")
        ElseIf rToday.Checked Then
            StartDate = Today
            EndDate = CDate(Today.ToShortDateString & " 11:59:59 PM")
        ElseIf rThisWeek.Checked Then
            ' DayOfWeek is 0 for Sunday, so the week starts on Sunday. On a Wednesday (3) the
            ' start is three days back, and the short date string converts back to midnight.
            StartDate = DateAdd(DateInterval.Day, 0 - Today.DayOfWeek, Today).ToShortDateString
            EndDate = CDate(Today.ToShortDateString & " 11:59:59 PM")
        ElseIf rThisMonth.Checked Then
            StartDate = New Date(Today.Year, Today.Month, 1).ToShortDateString
            EndDate = CDate(Today.ToShortDateString & " 11:59:59 PM")
        ElseIf rThisQuarter.Checked Then
            ' Choose maps months 1 to 12 to the first month of their quarter. For example, May (5)
            ' gives 4, so the start is April 1.
            StartDate = New Date(Today.Year, CInt(Choose(Today.Month, 1, 1, 1, 4, 4, 4, 7, 7, 7, 10, 10, 10)), 1).ToShortDateString
            EndDate = CDate(Today.ToShortDateString & " 11:59:59 PM")
        ElseIf rThisYear.Checked Then
            StartDate = New Date(Today.Year, 1, 1).ToShortDateString
            EndDate = CDate(Today.ToShortDateString & " 11:59:59 PM")
        ElseIf rYesterday.Checked Then
            StartDate = CDate(DateAdd(DateInterval.Day, -1, Today).ToShortDateString)
            EndDate = CDate(StartDate.ToShortDateString & " 11:59:59 PM")
        ElseIf rLastWeek.Checked Then
            ' On a Wednesday this goes 7 + 3 = 10 days back, to the previous Sunday, and the end
            ' falls six days later on Saturday at 11:59:59 PM.
            StartDate = DateAdd(DateInterval.Day, 0 - (7 + Today.DayOfWeek), Today).ToShortDateString
            EndDate = CDate(DateAdd(DateInterval.Day, 6, StartDate).ToShortDateString & " 11:59:59 PM")
        ElseIf rLastMonth.Checked Then
            ' The last month, quarter and year ranges are left to a shared helper that is given
            ' both fields.
            SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.LastMonth, StartDate, EndDate)
        ElseIf rLastQuarter.Checked Then
            SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.LastQuarter, StartDate, EndDate)
        ElseIf rLastYear.Checked Then
            SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.LastYear, StartDate, EndDate)
        ElseIf rSince.Checked Then
            StartDate = CDate(dpSince.Value.ToShortDateString)
            EndDate = CDate(Today.ToShortDateString & " 11:59:59 PM")
        ElseIf rBetween.Checked Then
            StartDate = CDate(dpStart.Value.ToShortDateString)
            EndDate = CDate(dpEnd.Value.ToShortDateString & " 11:59:59 PM")
        End If

    End Sub

    Private Sub GetClientIDString()

        Dim Client As Common_Objects.Client

        ClientIDString = ""
        ' A filter is built only when at least one listed client is unchecked. Otherwise "(1 = 1)"
        ' matches every row without a long OR chain.
        If clstClients.Items.Count > clstClients.CheckedItems.Count Then

            For Each Client In clstClients.CheckedItems
                If ClientIDString = "" Then
                    ClientIDString = "c.ClientID = " & xNullFunctions.iNull(Client.ClientID, 1, True)
                Else
                    ClientIDString &= " OR c.ClientID = " & xNullFunctions.iNull(Client.ClientID, 1, True)
                End If
            Next

            ' The parentheses keep the OR chain grouped when the report combines it with other
            ' conditions.
            ClientIDString = "(" & ClientIDString & ")"

        Else
            ClientIDString = "(1 = 1)"
        End If

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
