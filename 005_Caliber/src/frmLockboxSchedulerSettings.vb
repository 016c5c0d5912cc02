''' <summary>
''' Settings of a lockbox email task (frmScheduleItems): on its schedule the task agent sends the
''' lockbox results of the chosen lockbox numbers (one LB parameter each) to the addresses given
''' (one EMAILTO parameter each).
''' </summary>
Public Class frmLockboxSchedulerSettings
    Inherits ScheduleItemSettingsForm

    Private ReadOnly txtLockboxNumbers As New TextBox

    Public Sub New(si As ScheduleItem)
        MyBase.New(si, Enums.TaskTypes.LockboxEmail, "Lockbox Email", Enums.SchedulerParamTypes.EMAILTO)
        AddField("Lockbox numbers (; between):", txtLockboxNumbers)
    End Sub

    Protected Overrides Sub LoadParameters()
        Dim numbers As New List(Of String)
        For Each p As SchedulerItemParameter In mSchedItem.Parameters
            If p.ParamType = Enums.SchedulerParamTypes.LB AndAlso Not p.IsDeleted Then numbers.Add(p.ParamValue)
        Next
        txtLockboxNumbers.Text = String.Join("; ", numbers)
    End Sub

    ''' <summary>At least one lockbox number and one address are needed; a lockbox number is a whole number.</summary>
    Protected Overrides Function SaveParameters(ByRef erMsg As String) As Boolean
        Dim numbers = txtLockboxNumbers.Text.Split({";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) s.Trim).Where(Function(s) s <> "").ToArray
        Dim n As Integer
        If numbers.Length = 0 Then
            erMsg = "You must enter a lockbox number before proceeding."
        ElseIf numbers.Any(Function(s) Not Integer.TryParse(s, n)) Then
            erMsg = "A lockbox number may hold digits only."
        ElseIf txtEmails.Text.Trim = "" Then
            erMsg = "You must enter an email address before proceeding."
        End If
        If erMsg <> "" Then Return False
        SetParam(Enums.SchedulerParamTypes.LB, numbers)
        Return True
    End Function

End Class
