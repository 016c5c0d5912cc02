' Turns the chosen date-range option into a start and end window, keeps an ordered list of checked
' report columns, and writes both into mSettings through SaveFormSettings. The date handler and
' the column handlers share mSettings and the bIsLoading flag. The date handler saves only while
' bIsLoading is false, and the check handler raises that flag while it rebuilds the list. The
' Select button hands off to RunReport.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports ControlsLib
Imports Common_Objects
Imports APClasses
Imports AlmeVo

Partial Public Class frmSelectInvoicesOptions
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Setup Form Options... "
    ''' <summary>
    ''' Every radio button and date picker routes here, so one method works out the range for
    ''' whichever option raised the event.
    ''' </summary>
    Private Sub fDate_DateFilterChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dpBetween2.ValueChanged, dpBetween1.ValueChanged, rdBetween.CheckedChanged, dpSince.ValueChanged, rdSince.CheckedChanged, rdToday.CheckedChanged, rdLastYear.CheckedChanged, rdThisYear.CheckedChanged, rdLastQuarter.CheckedChanged, rdThisQuarter.CheckedChanged, rdLastMonth.CheckedChanged, rdThisMonth.CheckedChanged, rdLastWeek.CheckedChanged, rdThisWeek.CheckedChanged, rdYesterday.CheckedChanged, rdAll.CheckedChanged
        Dim sName As String

        sName = CType(sender, Control).Name
        ' Picker edits are stored under their radio button's name, so DateOption always holds a
        ' radio name.
        If sName = "dpBetween1" Or sName = "dpBetween2" Then sName = "rdBetween"
        If sName = "dpSince" Then sName = "rdSince"
        mSettings.DateOption = sName
        ' These defaults are the "All" range: no start and an end in the year 3000, because rdAll
        ' sets only dt_All.
        dt_Start = Nothing
        dt_End = #1/1/3000 12:00:00 AM#
        Select Case sName
            Case "rdAll"
                dt_All = True
            Case "rdToday"
                dt_All = False
                dt_Start = Now.ToShortDateString
                ' The end is the same day at 11:59:59 PM, so records from any time on that day
                ' fall inside the range.
                dt_End = CStr(dt_Start) & " 11:59:59 PM"
            Case "rdYesterday"
                dt_All = False
                dt_Start = DateAdd(DateInterval.Day, -1, Now).ToShortDateString
                dt_End = CStr(dt_Start) & " 11:59:59 PM"
            Case "rdThisWeek"
                dt_All = False
                ' Weekday counts Sunday as 1, so 1 - Weekday steps back to Sunday; for a Wednesday
                ' (4) that is -3 days. The end is that Sunday plus 6 days, which is Saturday.
                dt_Start = DateAdd(DateInterval.Day, 1 - Weekday(Now, FirstDayOfWeek.Sunday), Now).ToShortDateString
                dt_End = CStr(DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Day, 7, dt_Start))) & " 11:59:59 PM"
            Case "rdLastWeek"
                dt_All = False
                ' The start is this week's Sunday moved back 7 days, and the end is derived from
                ' it in the same way as for the current week.
                dt_Start = DateAdd(DateInterval.Day, -7, DateAdd(DateInterval.Day, 1 - Weekday(Now, FirstDayOfWeek.Sunday), Now)).ToShortDateString
                dt_End = CStr(DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Day, 7, dt_Start))) & " 11:59:59 PM"
            Case "rdThisMonth"
                dt_All = False
                dt_Start = New Date(Now.Year, Now.Month, 1).ToShortDateString
                ' One month ahead of the 1st, minus one day, gives the month's last day; for
                ' February 1 in a leap year this is February 29.
                dt_End = CStr(DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, dt_Start))) & " 11:59:59 PM"
            Case "rdLastMonth"
                dt_All = False
                dt_Start = DateAdd(DateInterval.Month, -1, New Date(Now.Year, Now.Month, 1)).ToShortDateString
                dt_End = CStr(DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, dt_Start))) & " 11:59:59 PM"
            Case "rdThisQuarter"
                dt_All = False
                ' Choose maps months 1–12 to the first month of their quarter; May (5) gives 4.
                ' Adding one quarter and subtracting a day then ends the range on June 30.
                dt_Start = New Date(Now.Year, CInt(Choose(Now.Month, 1, 1, 1, 4, 4, 4, 7, 7, 7, 10, 10, 10)), 1).ToShortDateString
                dt_End = CStr(DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Quarter, 1, dt_Start))) & " 11:59:59 PM"
            Case "rdLastQuarter"
                dt_All = False
                ' Moving back one quarter crosses the year when needed; in January, the quarter
                ' start of January 1 becomes October 1 of the previous year.
                dt_Start = DateAdd(DateInterval.Quarter, -1, New Date(Now.Year, CInt(Choose(Now.Month, 1, 1, 1, 4, 4, 4, 7, 7, 7, 10, 10, 10)), 1)).ToShortDateString
                dt_End = CStr(DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Quarter, 1, dt_Start))) & " 11:59:59 PM"
            Case "rdThisYear"
                dt_All = False
                dt_Start = New Date(Now.Year, 1, 1).ToShortDateString
                dt_End = CStr(New Date(Now.Year, 12, 31)) & " 11:59:59 PM"
            Case "rdLastYear"
                dt_All = False
                dt_Start = New Date(Now.Year - 1, 1, 1).ToShortDateString
                dt_End = CStr(New Date(Now.Year - 1, 12, 31)) & " 11:59:59 PM"
            Case "rdSince"
                dt_All = False
                dt_Start = dpSince.Value.ToShortDateString
                ' The range runs from the picked day to the end of today.
                dt_End = Now.ToShortDateString & " 11:59:59 PM"
            Case "rdBetween"
                dt_All = False
                dt_Start = dpBetween1.Value.ToShortDateString
                dt_End = dpBetween2.Value.ToShortDateString & " 11:59:59 PM"
        End Select

        mSettings.StartDate = dt_Start
        mSettings.EndDate = dt_End

        ' Saving is skipped while the form is loading, so setting controls from stored settings
        ' does not write them back.
        If Not bIsLoading Then
            mSettings.SaveFormSettings(mSettings)
        End If

    End Sub

    ''' <summary>
    ''' Remove and Insert drop the item's check state, so it is read first and restored at the new
    ''' index. This relies on the Up button being disabled at index 0, which keeps nIndex - 1 in
    ''' range.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Dim nIndex As Integer
        Dim oItem As ListItem
        Dim bCheck As Boolean

        If Not clstColumns.SelectedItem Is Nothing Then
            nIndex = clstColumns.SelectedIndex
            oItem = clstColumns.SelectedItem
            bCheck = clstColumns.GetItemChecked(nIndex)
            clstColumns.Items.Remove(oItem)
            clstColumns.Items.Insert(nIndex - 1, oItem)
            clstColumns.SetItemChecked(nIndex - 1, bCheck)
            clstColumns.SelectedIndex = nIndex - 1

            ' ColumnList is rebuilt from the checked items in their on-screen order, so moving an
            ' item changes the saved column order.
            mSettings.ColumnList.Clear()
            For i As Integer = 0 To clstColumns.Items.Count - 1
                If clstColumns.GetItemChecked(i) Then
                    mSettings.ColumnList.Add(CType(clstColumns.Items.Item(i), ListItem).Tag.ToString)
                End If
            Next

            mSettings.SaveFormSettings(mSettings)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors btnUp_Click one slot down, and relies on the Down button being disabled on the last
    ''' item.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Dim nIndex As Integer
        Dim oItem As ListItem
        Dim bCheck As Boolean

        If Not clstColumns.SelectedItem Is Nothing Then
            nIndex = clstColumns.SelectedIndex
            oItem = clstColumns.SelectedItem
            bCheck = clstColumns.GetItemChecked(nIndex)
            clstColumns.Items.Remove(oItem)
            clstColumns.Items.Insert(nIndex + 1, oItem)
            clstColumns.SetItemChecked(nIndex + 1, bCheck)
            clstColumns.SelectedIndex = nIndex + 1

            mSettings.ColumnList.Clear()
            For i As Integer = 0 To clstColumns.Items.Count - 1
                If clstColumns.GetItemChecked(i) Then
                    mSettings.ColumnList.Add(CType(clstColumns.Items.Item(i), ListItem).Tag.ToString)
                End If
            Next

            mSettings.SaveFormSettings(mSettings)
        End If
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the item's state changes. Setting bIsLoading stops this handler from
    ''' re-entering while the list is rebuilt.
    ''' </summary>
    Private Sub clstColumns_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clstColumns.ItemCheck
        If Not bIsLoading Then
            bIsLoading = True
            bCheckChange = True

            If mSettings.ColumnList Is Nothing Then mSettings.ColumnList = New List(Of String)

            mSettings.ColumnList.Clear()
            For i As Integer = 0 To clstColumns.Items.Count - 1
                ' GetItemChecked still returns the old state for e.Index, so e.NewValue decides
                ' that item. Unchecking item 2 of three checked items saves only items 0 and 1.
                If (i = e.Index And e.NewValue = CheckState.Checked) Or (i <> e.Index And clstColumns.GetItemChecked(i)) Then
                    mSettings.ColumnList.Add(CType(clstColumns.Items.Item(i), ListItem).Tag.ToString)
                End If
            Next

            bIsLoading = False
            bCheckChange = False

            mSettings.SaveFormSettings(mSettings)
        End If
    End Sub

    Private Sub clstColumns_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clstColumns.SelectedIndexChanged
        If Not clstColumns.SelectedItem Is Nothing Then
            ' These limits keep the Insert index in btnUp_Click and btnDown_Click inside the list.
            btnUp.Enabled = clstColumns.SelectedIndex > 0
            btnDown.Enabled = clstColumns.SelectedIndex < (clstColumns.Items.Count - 1)
        Else
            btnUp.Enabled = False
            btnDown.Enabled = False
        End If
    End Sub

#End Region


    ''' <summary>
    ''' The report runs with whatever mSettings and the date fields hold when the button is clicked.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        RunReport()
    End Sub
End Class
