' A modal dialog with two calendars for picking a date range. The caller seeds both calendars
' through the constructor and, after an OK result, reads SelectedStartDate and SelectedEndDate.
' Before accepting, the save button asks for confirmation unless the range is exactly one calendar
' year.
Imports AlmeVo

Public Class frmSelDateDualCalendars

    Sub New(ByVal SelectedDate1 As Date, ByVal SelectedDate2 As Date)
        InitializeComponent()
        Me.Icon = Globals.Favicon
        calStart.SelectedDate = SelectedDate1
        calEndDate.SelectedDate = SelectedDate2
    End Sub

    Private Sub frmSelectDate_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    End Sub
    Public Property SelectedStartDate() As Date
        Get
            ' Drops the time so the range starts at midnight, e.g. 5 Mar 2021 14:30 becomes 5 Mar
            ' 2021 00:00:00.
            Return New Date(calStart.SelectedDate.Year, calStart.SelectedDate.Month, calStart.SelectedDate.Day, 0, 0, 0)
        End Get
        Set(ByVal value As Date)
            calStart.SelectedDate = value
        End Set
    End Property
    Public Property SelectedEndDate() As Date
        Get
            ' Sets 23:59:59 so the whole last day falls inside the range, e.g. 31 Dec becomes 31
            ' Dec 23:59:59.
            Return New Date(calEndDate.SelectedDate.Year, calEndDate.SelectedDate.Month, calEndDate.SelectedDate.Day, 23, 59, 59)
        End Get
        Set(ByVal value As Date)
            calEndDate.SelectedDate = value
        End Set
    End Property

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Only 1 Jan to 31 Dec of one and the same year passes without asking.
        If (calStart.SelectedDate.Month <> 1 Or calStart.SelectedDate.Day <> 1 Or calEndDate.SelectedDate.Month <> 12 Or calEndDate.SelectedDate.Day <> 31 Or calStart.SelectedDate.Year <> calEndDate.SelectedDate.Year) Then
            If MsgBox("You have selected a non-typical period for generating 1099's, the resulting output may not contain all pertinent information for tax filing.  Do you wish to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
                ' Answering No leaves DialogResult unset, so the dialog stays open for another
                ' choice.
                Exit Sub
            End If
        End If

        ' Setting DialogResult closes the modal dialog with OK.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmSelectDate_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub
End Class
