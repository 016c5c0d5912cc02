' Lists the recurring general-ledger entry settings returned by the LoadRecurringSettings
' procedure and lets the user act on the selected one. Each grid row keeps its source DataRow in
' Tag. Every toolbar handler reads the Tag of the first selected row. Load and copy pass that row
' to the host through the SelectedEntry and CopyEntry events, delete runs a stored procedure and
' drops the row, and the run-dates button previews future posting dates. Reload empties the grid
' before refilling it, because loading only appends rows.
Imports System.Data.OleDb

Public Class frmRecurringGL
    ''' <summary>
    ''' True only until the first activation, so the selection is cleared once and not on later
    ''' reactivations.
    ''' </summary>
    Private bFirst As Boolean = True

    Public Event SelectedEntry(ByVal dr As DataRow)
    Public Event CopyEntry(ByVal dr As DataRow)

    Private Sub frmRecurringGL_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If bFirst Then
            ' Leaves no row selected until the user picks one, so load, copy, delete and run dates
            ' do nothing before that.
            dgMain.ClearSelection()
            bFirst = False
        End If

    End Sub

    Private Sub frmRecurringGL_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadRecurringEntries()
    End Sub

    ''' <summary>
    ''' Appends one grid row per result row without clearing first, so any caller other than Load
    ''' must clear the grid, as Reload does.
    ''' </summary>
    Private Sub LoadRecurringEntries()
        Dim ds As DataSet = New DataSet
        Dim Server As String = ""
        Dim sSQL As String = ""
        Dim dr As DataRow
        Dim row As DataGridViewRow
        Dim s As String

        sSQL = "EXEC LoadRecurringSettings"

        Globals.DT.SelectFill(sSQL, "RS", ds, Server)

        For Each dr In ds.Tables("RS").Rows
            row = New DataGridViewRow

            ' Frequency codes 1, 2 and 3 map to Quarterly, Semi-annually and Annually. Any other
            ' code, including 0, is shown as Monthly.
            s = "Monthly"
            Select Case iNull(dr("Frequency"), , True)
                Case 1
                    s = "Quarterly"

                Case 2
                    s = "Semi-annually"

                Case 3
                    s = "Annually"

            End Select

            ' The load, copy, delete and run-dates handlers all read this DataRow back from Tag.
            row.Tag = dr
            row.CreateCells(dgMain, sNull(dr("ClientName"), , True), sNull(dr("DisplayName"), , True), s, CDate(dr("StartDate")).ToShortDateString, CDate(dr("EndDate")).ToShortDateString, iNull(dr("PostingDay"), , True))
            dgMain.Rows.Add(row)
        Next dr

    End Sub

    Public Sub Reload()

        dgMain.Rows.Clear()
        LoadRecurringEntries()
    End Sub

    Private Sub dgMain_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        ' Double-clicking goes through the Load button, so both paths raise SelectedEntry the same
        ' way.
        tsbLoad.PerformClick()
    End Sub

    Private Sub tsbLoad_Click(sender As Object, e As EventArgs) Handles tsbLoad.Click
        If (dgMain.SelectedRows.Count > 0) Then
            RaiseEvent SelectedEntry(dgMain.SelectedRows(0).Tag)
        End If
    End Sub

    Private Sub tsbCopy_Click(sender As Object, e As EventArgs) Handles tsbCopy.Click
        If (dgMain.SelectedRows.Count > 0) Then
            RaiseEvent CopyEntry(dgMain.SelectedRows(0).Tag)
        End If
    End Sub

    Private Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click
        Dim Server As String = ""
        Dim dr As DataRow
        Dim row As DataGridViewRow
        Dim sSQL As String = ""

        If (dgMain.SelectedRows.Count > 0) Then

            row = dgMain.SelectedRows(0)
            If MsgBox("Are you sure you want to delete this Recurring GL Entry?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = vbYes Then
                dr = row.Tag
                ' SettingID is read from the tagged row and appended to the procedure call as an
                ' integer.
                sSQL = "EXEC DeleteRecurringEntry " & iNull(dr("SettingID"), , True)
                Globals.DT.ExecuteSQL(sSQL, Server, Nothing)

                ' The grid row is removed only after ExecuteSQL returns, so the list is not
                ' reloaded from the database.
                dgMain.Rows.Remove(row)

            End If

        End If

    End Sub
    Private Sub tsbShowRunDates_Click(sender As Object, e As EventArgs) Handles tsbShowRunDates.Click
        Dim sRet As String = ""
        Dim dr As DataRow
        Dim dtEndDate As DateTime
        Dim dtActionDate As DateTime

        If (dgMain.SelectedRows.Count > 0) Then
            dr = dgMain.SelectedRows(0).Tag
            dtActionDate = dNull(dr("StartDate"), , True)
            ' Picks the first posting date on or after StartDate and clamps PostingDay to the
            ' month's length. For example, a StartDate of 31 Jan with PostingDay 15 moves on to
            ' February and gives 15 Feb. A StartDate of 10 Feb in a non-leap year with PostingDay
            ' 31 gives 28 Feb.
            If (dtActionDate.Day <= iNull(dr("PostingDay"), , True)) Then
                dtEndDate = New DateTime(dtActionDate.Year, dtActionDate.Month, Math.Min(iNull(dr("PostingDay"), , True), DateTime.DaysInMonth(dtActionDate.Year, dtActionDate.Month)))
            Else
                dtActionDate = DateAdd(DateInterval.Month, 1, dtActionDate)
                dtEndDate = New DateTime(dtActionDate.Year, dtActionDate.Month, Math.Min(iNull(dr("PostingDay"), , True), DateTime.DaysInMonth(dtActionDate.Year, dtActionDate.Month)))
            End If


            ' Only dates after today are listed, and EndDate itself
            ' is included because the loop stops only once the date passes it.
            Do While dtEndDate <= dNull(dr("EndDate"), , True)
                If dtEndDate > System.DateTime.Today Then
                    If sRet = "" Then
                        sRet = "  - " & dtEndDate.ToShortDateString
                    Else
                        sRet &= vbCrLf & "  - " & dtEndDate.ToShortDateString
                    End If
                End If

                ' Steps the candidate date forward by the row's frequency. DateAdd keeps the same
                ' day number, clamped to the length of the target month.
                Select Case iNull(dr("Frequency"), , True)
                    Case AlmeVo.Enums.Frequencies.Monthly
                        dtEndDate = DateAdd(DateInterval.Month, 1, dtEndDate)

                    Case AlmeVo.Enums.Frequencies.Quarterly
                        dtEndDate = DateAdd(DateInterval.Month, 3, dtEndDate)

                    Case AlmeVo.Enums.Frequencies.Semiannually
                        dtEndDate = DateAdd(DateInterval.Month, 6, dtEndDate)

                    Case AlmeVo.Enums.Frequencies.Annually
                        dtEndDate = DateAdd(DateInterval.Year, 1, dtEndDate)

                End Select
            Loop
            If sRet = "" Then
                sRet = "There are no pending action dates"
            Else
                sRet = "This journal entry will be posted" & vbCrLf & "on the following dates:" & vbCrLf & vbCrLf & sRet

            End If
            MsgBox(sRet, vbInformation, "Pending Action Dates")
        End If
    End Sub


End Class
