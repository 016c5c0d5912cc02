''' <summary>
''' Lets the user pick report display options (title, date, filters, record count, landscape) before
''' a report runs. The constructor keeps a ViewerSettings object and takes its viewer type as the
''' form's mode. Load copies the saved options from that object into the controls. Continue and
''' Cancel only set DialogResult for the caller. Paint fills the background with a gradient chosen
''' from the mode.
''' </summary>
Public Class frmReportFilter

    Private mMode As Common_Objects.ViewerSettings.ViewerTypes = Common_Objects.ViewerSettings.ViewerTypes.None
    Private bIsLoading As Boolean = True

    Public Property FilterMode() As Common_Objects.ViewerSettings.ViewerTypes
        Get
            Return mMode
        End Get
        Set(ByVal value As Common_Objects.ViewerSettings.ViewerTypes)
            mMode = value
        End Set
    End Property

    Dim vs As Common_Objects.ViewerSettings

    ''' <summary>
    ''' Replaces the None default mode with the settings' viewer type, so the first paint already
    ''' uses the matching gradient.
    ''' </summary>
    Sub New(ByVal vset As Common_Objects.ViewerSettings)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        vs = vset
        mMode = vs.ViewerType
    End Sub
    ''' <summary>
    ''' If no settings object is held, the controls keep their designer defaults.
    ''' </summary>
    Private Sub frmReportFilter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not vs Is Nothing Then
            chkTitle.Checked = vs.ReportShowTitle
            txtTitle.Text = vs.ReportTitle
            chkShowDate.Checked = vs.ReportShowDate
            chkShowFilters.Checked = vs.ReportShowFilters
            chkShowRecordCount.Checked = vs.ReportShowCount
            chkLandscape.Checked = vs.ReportLandscape
        End If
    End Sub
    ''' <summary>
    ''' On a form shown with ShowDialog, setting DialogResult closes it and returns OK to the
    ''' caller.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Modes not listed, including None, keep the Violations gradient; for example,
    ''' Inspections_Commercial paints Risks.
    ''' </summary>
    Private Sub frmReportFilter_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim g As ThemeTools.Functions.GradientTypes = ThemeTools.Functions.GradientTypes.Violations
        Select Case mMode
            Case Common_Objects.ViewerSettings.ViewerTypes.Inspections_Commercial
                g = ThemeTools.Functions.GradientTypes.Risks
            Case Common_Objects.ViewerSettings.ViewerTypes.General
                g = ThemeTools.Functions.GradientTypes.General
            Case Common_Objects.ViewerSettings.ViewerTypes.Inspections_Manufactured_Housing
                g = ThemeTools.Functions.GradientTypes.MH
            Case Common_Objects.ViewerSettings.ViewerTypes.HAZM
                g = ThemeTools.Functions.GradientTypes.HAZM
        End Select
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, g)
    End Sub
End Class
