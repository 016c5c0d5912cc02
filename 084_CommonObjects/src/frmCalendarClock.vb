' A dialog that lets the user pick a day and a time of day and exposes them combined as Reminder.
' The constructor seeds mTime with either the current time or a passed date. Load copies mTime
' into the date and time editors, and Save rebuilds mTime from them before closing with OK. Cancel
' leaves mTime as seeded.
Imports AlmeVo.Globals
Imports AlmeVo.xNullFunctions
Imports SharedObjects.Globals

Public Class frmCalendarClock

    Private mTime As DateTime = Nothing

    Public ReadOnly Property Reminder() As DateTime
        Get
            Return mTime
        End Get
    End Property

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Favicon
        mTime = Date.Now

    End Sub

    Public Sub New(ByVal dSelectedDate As DateTime)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Favicon
        mTime = dSelectedDate

    End Sub

    Private Function GetDate(ByRef erMsg As String) As Boolean

        Try

            ' Takes only the day from deDate and only the hour and minute from teTime, so a time
            ' of 14:37:52 gives 14:37:00 on the chosen day. If either editor is empty, the
            ' late-bound access throws and the message is returned through erMsg.
            mTime = New DateTime(deDate.EditValue.Year, deDate.EditValue.Month, deDate.EditValue.Day, teTime.EditValue.Hour, teTime.EditValue.Minute, 0)

        Catch ex As Exception

            erMsg = ex.Message
            Return False

        End Try

        Return True

    End Function

    Private Function SetTime(ByRef erMsg As String) As Boolean

        Try

            ' Any value at or below what dNull returns for Nothing counts as unset, so both
            ' editors show the current time instead.
            If mTime <= dNull(Nothing, 0, True) Then

                deDate.EditValue = Date.Now
                teTime.EditValue = Date.Now

            Else

                deDate.EditValue = mTime
                teTime.EditValue = mTime

            End If

        Catch ex As Exception

            erMsg = ex.Message
            Return False

        End Try

        Return True

    End Function

    Private Sub frmCalendarClock_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Dim m As String = ""
        If Not SetTime(m) Then

            MsgBox(m, MsgBoxStyle.Exclamation, gBrandName)

        End If

    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click

        Dim m As String = ""
        If Not GetDate(m) Then

            MsgBox(m, MsgBoxStyle.Exclamation, gBrandName)
            ' No DialogResult is set here, so the dialog stays open for the user to correct the
            ' input.
            Return

        Else

            Me.DialogResult = DialogResult.OK

        End If


    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click

        Me.DialogResult = DialogResult.Cancel

    End Sub

End Class
