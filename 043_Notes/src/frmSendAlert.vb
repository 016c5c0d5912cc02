' A dialog that gathers alert recipients and an optional reminder time. Saving copies the role and
' user ID lists from ucRecipients and closes with OK, while the date button opens a calendar-clock
' dialog whose accepted value is stored and flagged. Callers read RoleIDs, UserIDs, UseAlertDate
' and AlertDate after ShowDialog returns OK.
Imports DevExpress.Utils
Imports ThemeTools
Imports SharedObjects
Imports CommonClasses
Imports Common_Objects
Imports AlmeVo
Public Class frmSendAlert
    Dim mDS As DataSet = Nothing
    Dim mRoleIDs As List(Of Integer) = Nothing
    Dim mUserIDs As List(Of Integer) = Nothing
    Dim bChecking As Boolean = False
    Dim bHideRoles As Boolean = False
    Dim mCheckedIDs As List(Of Integer) = Nothing
    Dim bDate As Boolean
    ''' <summary>
    ''' Keeps this initial value unless a calendar choice is accepted, so callers should check
    ''' UseAlertDate before trusting AlertDate.
    ''' </summary>
    Dim mDateTime As Date = CDate(xNullFunctions.dNull(Nothing, 0, True))
    Public ReadOnly Property RoleIDs() As List(Of Integer)
        Get
            ' Created on first read, so a caller gets an empty list rather than Nothing when save
            ' was never clicked.
            If mRoleIDs Is Nothing Then mRoleIDs = New List(Of Integer)
            Return mRoleIDs
        End Get
    End Property
    Public ReadOnly Property UserIDs() As List(Of Integer)
        Get
            If mUserIDs Is Nothing Then mUserIDs = New List(Of Integer)
            Return mUserIDs
        End Get
    End Property
    Public ReadOnly Property UseAlertDate() As Boolean
        Get
            Return bDate
        End Get
    End Property
    Public ReadOnly Property AlertDate() As Date
        Get
            Return mDateTime
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub
    ''' <summary>
    ''' Returns False with the exception text in erMsg only if showing the calendar throws;
    ''' cancelling it leaves bDate and mDateTime as they were and still returns True.
    ''' </summary>
    Private Function SetDateTime(ByRef erMsg As String) As Boolean
        Try
            Using dlg As New Common_Objects.frmCalendarClock
                If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                    bDate = True
                    mDateTime = dlg.Reminder
                End If
            End Using
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
    Private Sub frmSendAlert_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Try
            mRoleIDs = New List(Of Integer)
            mUserIDs = New List(Of Integer)
            ' The new lists are at once replaced by the values ucRecipients returns.
            mRoleIDs = Me.ucRecipients.RoleIDs
            mUserIDs = Me.ucRecipients.UserIDs
        Catch ex As Exception
            ' DialogResult is not set on this path, so the form stays open and the user can try
            ' again.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End Try
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub frmSendAlert_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub btnDateTime_Click(sender As Object, e As EventArgs) Handles btnDateTime.Click
        Dim erMsg As String = ""
        If Me.SetDateTime(erMsg) = False Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If
    End Sub
End Class
