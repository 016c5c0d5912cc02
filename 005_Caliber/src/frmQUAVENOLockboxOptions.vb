' A dialog that gathers options for a lockbox run and exposes them through read-only properties
' that read the controls' current state. On load it reads the stored last-run date and user
' settings and picks one of two layouts. The cutoff panel is shown only when no last run is
' recorded. Continue closes with OK only after the cutoff check passes, and Clear erases both
' stored settings and returns the form to its never-run layout.
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports System.Windows.Forms
Public Class frmQUAVENOLockboxOptions
    ''' <summary>
    ''' Holds the raw last-run setting text from Load, and is replaced when Clear is clicked;
    ''' LastRunDate converts it on each read.
    ''' </summary>
    Private mLastRunDate As String

    Public ReadOnly Property LastRunDate As Date
        Get
            ' An empty stored value is passed to dNull as Nothing rather than as an empty string.
            If mLastRunDate = "" Then
                Return xNullFunctions.dNull(Nothing, 0, True)
            Else
                Return xNullFunctions.dNull(mLastRunDate, 0, True)
            End If
        End Get
    End Property
    Public ReadOnly Property CutoffDate As Date
        Get
            If chkSetCutoffDate.Checked Then
                ' The short-date string is converted back to Date on return, which drops the time,
                ' so a pick at 2:30 PM comes back as midnight of that day.
                Return dpCutoff.Value.ToShortDateString
            Else
                Return xNullFunctions.dNull(Nothing, 0, True)
            End If
        End Get
    End Property
    Public ReadOnly Property Cutoff As Boolean
        Get
            ' Lets callers tell a chosen cutoff apart from the value CutoffDate returns when the
            ' box is unchecked.
            Return chkSetCutoffDate.Checked
        End Get
    End Property
    Public ReadOnly Property Description As String
        Get
            Return txtDescription.Text.Trim
        End Get
    End Property
    Public ReadOnly Property ShowPreview As Boolean
        Get
            Return chkShowPreview.Checked
        End Get
    End Property
    Public ReadOnly Property AllowPriorAccountNumbers As Boolean
        Get
            Return chkAllowPriorAccountNums.Checked
        End Get
    End Property
    Public ReadOnly Property SpecificPostDate As Boolean
        Get
            Return chkChoosePostDate.Checked
        End Get
    End Property
    Public ReadOnly Property SelectedPostDate As Date
        Get
            ' The picker is read even when chkChoosePostDate is unchecked, so callers should check
            ' SpecificPostDate first.
            Dim dtTemp As Date = Me.dtpChosenPostDate.Value
            ' Rebuilding the date from its parts sets the time to midnight.
            Return New Date(dtTemp.Year, dtTemp.Month, dtTemp.Day, 0, 0, 0)
        End Get
    End Property
    Public ReadOnly Property AutoRunApplications As Boolean
        Get
            Return chkRunAutoApplications.Checked
        End Get
    End Property
    Private Sub frmQUAVENOLockboxOptions_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        mLastRunDate = Common_Objects.CommonFunctions.GetSetting("QUAVENOLockboxLastRunDate")
        Dim strLastRunBy As String = Common_Objects.CommonFunctions.GetSetting("QUAVENOLockboxLastRunBy")

        ' This empty test sets the never-run layout, the same state that btnClear_Click sets up.
        If mLastRunDate = "" Then
            lblLastRun.Text = "[never run]"
            Me.lblRunByLabel.Visible = False
            lblRunBy.Text = ""
            btnClear.Visible = False
            Me.pnlCutoff.Visible = True
        Else
            lblLastRun.Text = mLastRunDate
            Me.lblRunByLabel.Visible = True
            lblRunBy.Text = strLastRunBy
            btnClear.Visible = True
            Me.pnlCutoff.Visible = False
        End If
    End Sub

    Private Sub frmQUAVENOLockboxOptions_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub btnContinue_Click(sender As System.Object, e As System.EventArgs) Handles btnContinue.Click
        ' A rejected date leaves DialogResult unset, so the dialog stays open for another try. The
        ' check compares the picked day against today's date.
        If chkSetCutoffDate.Checked And dpCutoff.Value.Date >= Today Then
            MsgBox("You cannot set a cutoff date greater than or equal to today.  The cutoff date is the farthest date backwards that you want Caliber to pull data from DataVault.  Please try again.", MsgBoxStyle.Exclamation, "Invalid Cutoff Date")
        Else
            ' Setting DialogResult on a modal form closes it.
            DialogResult = DialogResult.OK
        End If

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub chkChoosePostDate_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkChoosePostDate.CheckedChanged
        If chkChoosePostDate.Checked Then
            dtpChosenPostDate.Enabled = True
        Else
            dtpChosenPostDate.Enabled = False
        End If
    End Sub

    Private Sub lblLastRun_TextChanged(sender As System.Object, e As System.EventArgs) Handles lblLastRun.TextChanged
        Dim tempControl As New System.Windows.Forms.Panel
        Dim tempGraphics As System.Drawing.Graphics
        tempGraphics = tempControl.CreateGraphics
        ' A throwaway panel supplies a Graphics object for measuring the label's text, so the
        ' clear button sits 8 pixels past the text. This runs on every text change, including the
        ' ones made in Load and Clear.
        btnClear.Left = CInt(lblLastRun.Left + tempGraphics.MeasureString(lblLastRun.Text, lblLastRun.Font).Width + 8)
        tempGraphics.Dispose()
        tempControl.Dispose()
    End Sub

    Private Sub chkSetCutoffDate_CheckedChanged(sender As Object, e As EventArgs) Handles chkSetCutoffDate.CheckedChanged
        ' Keeps the cutoff picker enabled only while its box is checked.
        Me.dpCutoff.Enabled = chkSetCutoffDate.Checked
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        mLastRunDate = AlmeVo.xNullFunctions.dNull(Nothing, 0, True)
        lblLastRun.Text = "[never run]"
        lblRunBy.Text = ""
        Me.lblRunByLabel.Visible = False
        btnClear.Visible = False
        Me.pnlCutoff.Visible = True

        ' Blanking both settings makes the next Load show the never-run layout too.
        Common_Objects.CommonFunctions.SetSetting("QUAVENOLockboxLastRunDate", "")
        Common_Objects.CommonFunctions.SetSetting("QUAVENOLockboxLastRunBy", "")
    End Sub

End Class
