' Collects report options in a modal dialog. The constructor hides controls and shrinks the form
' to suit the report type, then the user ticks checkboxes. The caller reads the read-only
' properties once the dialog returns OK or Cancel. Two checkbox handlers enable a dependent
' control only while its parent option is ticked.
#Region "Imports"
Imports DevExpress.XtraEditors
Imports AlmeVo.Enums
Imports SharedObjects

#End Region

Public Class frmViewerLogOptions

#Region "Declarations"
    ''' <summary>
    ''' Set once in the constructor and read again by the latest-action handler, so the panel can be
    ''' enabled only for the viewer log type.
    ''' </summary>
    Private LogType As ReportTypes

    Public ReadOnly Property ShowRequiredAction As Boolean
        Get
            Return chkShowRequired.Checked
        End Get
    End Property

    Public ReadOnly Property IncludePictures As Boolean
        Get
            Return chkIncludePictures.Checked
        End Get
    End Property

    Public ReadOnly Property ShowOnlyLatestAction As Boolean
        Get
            Return chkShowLatestAction.Checked
        End Get
    End Property

    Public ReadOnly Property ShowLastStatusChangeOrLetter As Boolean
        Get
            Return chkLastStatusChangeOrLetter.Checked
        End Get
    End Property

    Public ReadOnly Property ShowLastActionPerson As Boolean
        Get
            Return chkLastActionPerson.Checked
        End Get
    End Property

    Public ReadOnly Property ShowNonBoardOK As Boolean
        Get
            Return chkShowNonBoardOK.Checked
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' A report type not matched below leaves every control visible and the designer height
    ''' unchanged.
    ''' </summary>
    Public Sub New(Optional ByVal reportType As ReportTypes = ReportTypes.frmViewerLog)
        InitializeComponent()
        Me.Icon = Globals.Favicon
        LogType = reportType

        Select Case LogType
            Case ReportTypes.frmViewerLog
                pnlVLog.Visible = True
                chkShowRequired.Visible = True
            Case ReportTypes.frmViewerDueDiligenceReport
                pnlVLog.Visible = False
                Height = 152
                chkShowRequired.Visible = False
            Case ReportTypes.Phase1ESA
                pnlVLog.Visible = False
                chkShowRequired.Visible = False
                chkShowLatestAction.Visible = False
                chkIncludePictures.Visible = False
                Height = 108
        End Select

    End Sub

    Private Sub btnContinue_Click(sender As Object, e As EventArgs) Handles btnContinue.Click
        ' Setting DialogResult on a form shown modally closes it, so no explicit Close is needed.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub chkLastStatusChangeOrLetter_CheckedChanged(sender As Object, e As EventArgs) Handles chkLastStatusChangeOrLetter.CheckedChanged
        ' The person option only applies together with the status-change-or-letter option.
        chkLastActionPerson.Enabled = chkLastStatusChangeOrLetter.Checked
    End Sub

    Private Sub chkShowLatestAction_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowLatestAction.CheckedChanged

        ' For other report types the panel is hidden and stays disabled whatever the checkbox
        ' state.
        pnlVLog.Enabled = (LogType = ReportTypes.frmViewerLog And chkShowLatestAction.Checked)

    End Sub

#End Region

End Class
