' Collects report filter choices: whether to include violations, problems and inactive items, and
' either all time or a date range. The constructor's flag picks the mode. In normal mode, Load
' presets the date pickers to the previous calendar month. In configure mode, the date panel is
' hidden. Select copies the control states into fields through SaveSettings and closes with OK
' only if that succeeds, so the read-only properties reflect the user's choices only after an OK
' result.
#Region " IMPORTS "
Imports AlmeVo.Globals
Imports ControlsLib

#End Region ' IMPORTS

Public Class frmKBDetailedOptions

#Region " PRIVATE PROPERTIES "

    ''' <summary>
    ''' Set only by the constructor and read in Load; when true, the date pickers are hidden and no
    ''' default range is applied.
    ''' </summary>
    Private mConfiguring As Boolean = False
    Private bIncludeViolations As Boolean = True
    Private bIncludeProblems As Boolean = True
    Private bIncludeInactive As Boolean = False
    Private bAllTime As Boolean = True
    ''' <summary>
    ''' Both dates keep this value until a range is saved, and are left untouched whenever all time
    ''' is selected.
    ''' </summary>
    Private mStartDate As Date = New DateTime(2000, 1, 1)
    Private mEndDate As Date = New DateTime(2000, 1, 1)
#End Region ' PRIVATE PROPERTIES

#Region " PUBLIC PROPERTIES "
    Public ReadOnly Property IncludeViolations As Boolean
        Get
            Return bIncludeViolations
        End Get
    End Property

    Public ReadOnly Property IncludeProblems As Boolean
        Get
            Return bIncludeProblems
        End Get
    End Property

    Public ReadOnly Property IncludeInactive As Boolean
        Get
            Return bIncludeInactive
        End Get
    End Property

    Public ReadOnly Property AllTime As Boolean
        Get
            Return bAllTime
        End Get
    End Property

    Public ReadOnly Property StartDate As Date
        Get
            Return mStartDate
        End Get
    End Property

    Public ReadOnly Property EndDate As Date
        Get
            Return mEndDate
        End Get
    End Property

#End Region ' PUBLIC PROPERTIES

#Region " CONSTRUCTOR "
    Public Sub New(ByVal bConfigure As Boolean)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        mConfiguring = bConfigure
    End Sub

    Private Function SetDates(ByRef erMsg As String) As Boolean
        Try
            ' Only the year and month of this value are used, so any day in March gives February,
            ' spanning the 1st to DaysInMonth (28 or 29); in January the year rolls back to
            ' December.
            Dim lastMonth As DateTime = Date.Now.AddMonths(-1)
            dtpStart.Value = New DateTime(lastMonth.Year, lastMonth.Month, 1, 0, 0, 0)
            dtpEnd.Value = New DateTime(lastMonth.Year, lastMonth.Month, DateTime.DaysInMonth(lastMonth.Year, lastMonth.Month), 0, 0, 0)

            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Drops the time part so the range starts at midnight of the chosen day.
    ''' </summary>
    Private Function GetStartDate() As DateTime
        Return New DateTime(dtpStart.Value.Year, dtpStart.Value.Month, dtpStart.Value.Day, 0, 0, 0)
    End Function

    Private Function GetEndDate() As DateTime
        ' The end time is 23:59:59 so the whole last day falls inside the range.
        Return New DateTime(dtpEnd.Value.Year, dtpEnd.Value.Month, dtpEnd.Value.Day, 23, 59, 59)
    End Function

#End Region ' CONSTRUCTOR

#Region " SAVE SETTINGS "
    Private Function SaveSettings(ByRef erMsg As String) As Boolean
        Try
            ' store the relevant values in class-level variables so they
            ' are readily available for external access
            Me.bIncludeViolations = chkIncludeViolations.Checked
            Me.bIncludeProblems = chkIncludeProblems.Checked
            Me.bIncludeInactive = chkIncludeInactive.Checked
            Me.bAllTime = Me.rdoAllTime.Checked

            ' When all time is checked, the stored dates keep their earlier values.
            If Not Me.bAllTime Then
                ' Both sides are normalized first, so the same day for start and end passes
                ' (00:00:00 is earlier than 23:59:59).
                If GetStartDate() > GetEndDate() Then
                    erMsg = "Please pick a valid date range."
                    Return False
                End If

                Me.mStartDate = GetStartDate()
                Me.mEndDate = GetEndDate()
            End If

            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function
#End Region ' SAVE SETTINGS

#Region " EVENT HANDLERS "
    Private Sub frmKBDetailedOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not mConfiguring Then
            Dim sError As String = ""

            ' On failure a message is shown and the pickers keep their designer values.
            If Not SetDates(sError) Then
                MsgBox(sError, vbOKOnly + vbExclamation, gBrandName)

                Exit Sub
            End If
        Else
            ' The shrunken size fits the form without the hidden date panel.
            pnlDates.Visible = False
            Me.Size = New Size(300, 200)
            rdoSetRange.Text = "Date Range (from Report Runner settings)"
        End If
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Dim sError As String = ""

        ' DialogResult is not set on failure, so the form stays open for correction.
        If Not SaveSettings(sError) Then
            MsgBox(sError, vbOKOnly + vbExclamation, gBrandName)

            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
#End Region ' EVENT HANDLERS

    Private Sub rdoSetRange_CheckedChanged(sender As Object, e As EventArgs) Handles rdoSetRange.CheckedChanged
        ' The pickers can be edited only while the range option is chosen.
        pnlDates.Enabled = rdoSetRange.Checked
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub frmKBDetailedOptions_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
