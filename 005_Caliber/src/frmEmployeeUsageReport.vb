' Collects the filters for an employee usage report: an employee or a role, a date range, and
' whether to show current status. On load it fills both combo boxes, each with a blank first entry
' of value 0, and sets every date picker to today. The radio-button handlers enable only the
' controls for the chosen option. Further handlers keep the current-status checkbox enabled only
' while the chosen range reaches today. The Run button closes the dialog with OK only after
' validation passes, and the caller then reads the public properties.
Imports ControlsLib
Imports Common_Objects
Imports AlmeVo

Public Class frmEmployeeUsageReport
    ''' <summary>
    ''' Returns 0 when the employee option is off, and also when the blank first entry is selected,
    ''' since that entry carries value 0.
    ''' </summary>
    Public ReadOnly Property EmployeeID() As Integer
        Get
            If rEmployee.Checked Then
                Return CInt(CType(cboEmployees.SelectedItem, ListItem).Value)
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 when the role option is off or when the blank first entry is selected.
    ''' </summary>
    Public ReadOnly Property RoleID() As Integer
        Get
            If rRole.Checked Then
                Return CInt(CType(cboRoles.SelectedItem, ListItem).Value)
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' The date text is converted back to a Date, so the time of day the picker holds is dropped
    ''' and the result falls at midnight. For Between the earlier picker wins, so reversed pickers
    ''' still give an ordered range. All Dates, or no option at all, returns a fixed early date that
    ''' acts as an open lower bound.
    ''' </summary>
    Public ReadOnly Property StartDate() As Date
        Get
            If rAllDates.Checked Then
                Return #1/1/2000#
            ElseIf rDate.Checked Then
                Return dpDate.Value.ToShortDateString
            ElseIf rSince.Checked Then
                Return dpSince.Value.ToShortDateString
            ElseIf rBetween.Checked Then
                If dpBetweenStart.Value <= dpBetweenEnd.Value Then
                    Return dpBetweenStart.Value.ToShortDateString
                Else
                    Return dpBetweenEnd.Value.ToShortDateString
                End If
            Else
                Return #1/1/2000#
            End If
        End Get
    End Property
    ''' <summary>
    ''' Appending " 11:59:59 PM" to the date text makes the range take in that whole day. A picker
    ''' set to some afternoon time becomes the last second of that day. For Between the later picker
    ''' is used, while Since and All Dates return a fixed far-future date as an open upper bound.
    ''' </summary>
    Public ReadOnly Property EndDate() As Date
        Get
            If rAllDates.Checked Then
                Return #12/31/3000#
            ElseIf rDate.Checked Then
                Return dpDate.Value.ToShortDateString & " 11:59:59 PM"
            ElseIf rSince.Checked Then
                Return #12/31/3000#
            ElseIf rBetween.Checked Then
                If dpBetweenEnd.Value > dpBetweenStart.Value Then
                    Return dpBetweenEnd.Value.ToShortDateString & " 11:59:59 PM"
                Else
                    Return dpBetweenStart.Value.ToShortDateString & " 11:59:59 PM"
                End If
            Else
                Return #12/31/3000#
            End If
        End Get
    End Property
    ''' <summary>
    ''' A box that is still checked but was disabled because the range no longer reaches today reads
    ''' as False.
    ''' </summary>
    Public ReadOnly Property ShowCurrentStatus As Boolean
        Get
            Return chkShowCurrentStatus.Enabled AndAlso chkShowCurrentStatus.Checked
        End Get
    End Property
    Private Sub frmEmployeeUsageReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = SharedObjects.Globals.Favicon
        LoadRoles()
        LoadEmployees()
        dpDate.Value = Today
        dpSince.Value = Today
        dpBetweenStart.Value = Today
        dpBetweenEnd.Value = Today
    End Sub
    Private Sub LoadRoles()
        Dim ds As New DataSet
        Dim strEr As String = ""
        Dim strSQL As String = ""

        cboRoles.Items.Clear()
        ' The blank entry goes first so that index 0 means no choice.
        cboRoles.Items.Add(New ListItem("", 0))
        strSQL = "EXEC LoadRoles"
        ' If the fill fails, the list holds only the blank entry and the message shows the error
        ' text that was returned.
        If DT.SelectFill(strSQL, "Roles", ds, strEr) Then
            For Each dr As DataRow In ds.Tables("Roles").Rows
                cboRoles.Items.Add(New ListItem(xNullFunctions.sNull(dr("RoleName")), xNullFunctions.iNull(dr("RoleID"))))
            Next

        Else
            MsgBox("Unable to load roles: " & strEr, MsgBoxStyle.Exclamation, "Error")
        End If
        ' Index 0 always exists, even after a failed load, because the blank entry is added before
        ' the query runs.
        cboRoles.SelectedIndex = 0
    End Sub
    Private Sub LoadEmployees()
        Dim ds As New DataSet
        Dim strEr As String = ""
        Dim strSQL As String = ""

        cboEmployees.Items.Clear()
        cboEmployees.Items.Add(New ListItem("", 0))
        strSQL = "EXEC LoadAllEmployees"
        If DT.SelectFill(strSQL, "Emp", ds, strEr) Then
            For Each dr As DataRow In ds.Tables("Emp").Rows
                ' The display text is the first and last name joined by a space, and the value is
                ' the employee ID.
                cboEmployees.Items.Add(New ListItem(xNullFunctions.sNull(dr("FirstName")) & " " & xNullFunctions.sNull(dr("LastName")), xNullFunctions.iNull(dr("EmployeeID"))))
            Next

        Else
            MsgBox("Unable to load employees: " & strEr, MsgBoxStyle.Exclamation, "Error")
        End If
        cboEmployees.SelectedIndex = 0
    End Sub

    Private Sub rRole_CheckedChanged(sender As Object, e As EventArgs) Handles rRole.CheckedChanged
        cboRoles.Enabled = rRole.Checked
    End Sub
    Private Sub rEmployee_CheckedChanged(sender As Object, e As EventArgs) Handles rEmployee.CheckedChanged
        cboEmployees.Enabled = rEmployee.Checked
    End Sub
    Private Sub rDate_CheckedChanged(sender As Object, e As EventArgs) Handles rDate.CheckedChanged
        dpDate.Enabled = rDate.Checked
    End Sub
    Private Sub rSince_CheckedChanged(sender As Object, e As EventArgs) Handles rSince.CheckedChanged
        dpSince.Enabled = rSince.Checked
    End Sub
    Private Sub rBetween_CheckedChanged(sender As Object, e As EventArgs) Handles rBetween.CheckedChanged
        dpBetweenStart.Enabled = rBetween.Checked
        dpBetweenEnd.Enabled = rBetween.Checked
    End Sub
    Private Sub btnRun_Click(sender As Object, e As EventArgs) Handles btnRun.Click
        ' When validation fails, DialogResult is never set, so the dialog stays open.
        If ValidateDates() Then
            DialogResult = DialogResult.OK
        End If
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' This handler also runs on rDate's CheckedChanged, so the checkbox is rechecked when the
    ''' option is picked and not only when the date moves. Comparing the date text ignores the time
    ''' part.
    ''' </summary>
    Private Sub dpDate_ValueChanged(sender As Object, e As EventArgs) Handles rDate.CheckedChanged, dpDate.ValueChanged
        If rDate.Checked Then
            chkShowCurrentStatus.Enabled = (dpDate.Value.ToShortDateString = Today.ToShortDateString)
        End If
    End Sub
    ''' <summary>
    ''' The handler runs when the radio or either picker changes. The checkbox is enabled when today
    ''' lies between the two pickers in either order. If both pickers hold the same value, only
    ''' their date text is compared with today.
    ''' </summary>
    Private Sub dpBetweenStart_ValueChanged(sender As Object, e As EventArgs) Handles rBetween.CheckedChanged, dpBetweenStart.ValueChanged, dpBetweenEnd.ValueChanged
        If rBetween.Checked Then
            If dpBetweenStart.Value < dpBetweenEnd.Value Then
                chkShowCurrentStatus.Enabled = (dpBetweenStart.Value <= Today And dpBetweenEnd.Value >= Today)
            ElseIf dpBetweenEnd.Value < dpBetweenStart.Value Then
                chkShowCurrentStatus.Enabled = (dpBetweenEnd.Value <= Today And dpBetweenStart.Value >= Today)
            Else
                chkShowCurrentStatus.Enabled = (dpBetweenStart.Value.ToShortDateString = Today.ToShortDateString)
            End If
        End If
    End Sub
    Private Function ValidateDates() As Boolean
        If rSince.Checked Then
            ' The picker value is cut to its date before comparing, so a Since date of today
            ' passes whatever its time part.
            If CDate(dpSince.Value.ToShortDateString) > Today Then
                MsgBox("You cannot select a 'Since' date that is greater than today.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                dpSince.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    Private Sub dpSince_ValueChanged(sender As Object, e As EventArgs) Handles rSince.CheckedChanged, dpSince.ValueChanged
        If rSince.Checked Then
            ' Because Since leaves the end open, any date up to and including today makes the
            ' range reach today.
            chkShowCurrentStatus.Enabled = (CDate(dpSince.Value.ToShortDateString) <= Today)
        End If
    End Sub
    Private Sub rAllDates_CheckedChanged(sender As Object, e As EventArgs) Handles rAllDates.CheckedChanged
        ' All Dates always covers today. Unchecking it leaves the checkbox state to the handler of
        ' the option that replaces it.
        If rAllDates.Checked Then
            chkShowCurrentStatus.Enabled = True
        End If
    End Sub
    Private Sub frmEmployeeUsageReport_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Draws the gradient background across the whole client area on every paint.
        Call ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
