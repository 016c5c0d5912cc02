' Shows a dialog for choosing which statuses a viewer displays: either all of them, or the ones
' whose checkboxes are ticked. The constructor stores the ViewerSettings and its viewer type. Load
' copies the saved status flags into the controls, then relabels and rearranges them for
' violations or issues. Checkbox changes made after loading enable Save. Both buttons only set
' DialogResult, and the form itself never writes to the settings object.
Imports Common_Objects
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Public Class frmStatusFilter
    Private mMode As ViewerSettings.ViewerTypes = ViewerSettings.ViewerTypes.Violations
    ''' <summary>
    ''' Stays True until Load finishes, so checkbox events raised while filling controls from
    ''' settings do not enable Save.
    ''' </summary>
    Private bIsLoading As Boolean = True
    Private vs As Common_Objects.ViewerSettings
    Public Sub New(vset As Common_Objects.ViewerSettings)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        vs = vset
        mMode = vs.ViewerType
    End Sub


    Private Sub frmStatusFilter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If vs IsNot Nothing Then
            rAll.Checked = vs.StatusAll
            ' Checkboxes are filled from settings only when StatusAll is False; otherwise they
            ' keep their designer defaults.
            If vs.StatusAll = False Then
                rSelected.Checked = True
                chkOpen.Checked = vs.StatusOpen
                chkPastDue.Checked = vs.StatusPastDue
                chkMonitoredItems.Checked = vs.StatusMonitored
                chkClosed.Checked = vs.StatusClosed
                chkServiceRequests.Checked = vs.StatusServiceRequests
                chkPrint.Checked = vs.StatusAwaitingPrinting
                chkBypassed.Checked = vs.StatusBypassed
            End If
        Else
            ' With no settings object, the form defaults to all statuses with print and bypassed
            ' unchecked.
            rAll.Checked = True
            chkPrint.Checked = False
            chkBypassed.Checked = False
        End If
        ' Every type other than Violations, including Alerts and Delinquency, gets the issue
        ' wording.
        If mMode = ViewerSettings.ViewerTypes.Violations Then
            rAll.Text = "All Statuses"
            rSelected.Text = "Selected Statuses"
            chkOpen.Text = "Open Violations"
            chkPastDue.Text = "Past Due Violations"
            chkClosed.Text = "Closed Violations"
            chkBypassed.Visible = True
            chkServiceRequests.Visible = False
            ' The service requests box is hidden here, so Closed moves up to 72 and the panel to
            ' 152, growing by 18; other modes use 95 and 170.
            chkClosed.Top = 72
            Panel1.Top = 152
            Panel1.Height = Panel1.Height + 18
        Else
            rAll.Text = "All Statuses"
            rSelected.Text = "Selected Statuses"
            chkOpen.Text = "Open Issues"
            chkPastDue.Text = "Past Due Issues"
            chkClosed.Text = "Closed Issues"
            chkBypassed.Visible = False
            chkServiceRequests.Visible = True
            chkClosed.Top = 95
            Panel1.Top = 170
        End If
        bIsLoading = False
    End Sub

    Private Sub rAll_CheckedChanged(sender As Object, e As EventArgs) Handles rAll.CheckedChanged, rSelected.CheckedChanged
        ' Shared by both radio buttons, so the checkbox panel is usable only while Selected is
        ' checked.
        pnlMain.Enabled = rSelected.Checked
    End Sub

    Private Sub chkPrint_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrint.CheckedChanged, chkBypassed.CheckedChanged, chkOpen.CheckedChanged, chkPastDue.CheckedChanged, chkMonitoredItems.CheckedChanged, chkClosed.CheckedChanged, chkServiceRequests.CheckedChanged
        If bIsLoading Then Exit Sub
        btnSave.Enabled = True
    End Sub

    Private Sub frmFilterStage_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Main_Menu remains the gradient for any viewer type not matched below.
        Dim gType As ThemeTools.Functions.GradientTypes = ThemeTools.Functions.GradientTypes.Main_Menu

        Select Case mMode
            Case ViewerSettings.ViewerTypes.Alerts
                gType = ThemeTools.Functions.GradientTypes.Alert_Screens
            Case ViewerSettings.ViewerTypes.Violations
                gType = ThemeTools.Functions.GradientTypes.Main_Menu
            Case ViewerSettings.ViewerTypes.Delinquency
                gType = ThemeTools.Functions.GradientTypes.Arrears_Screens
            Case ViewerSettings.ViewerTypes.ServiceRequests
                gType = ThemeTools.Functions.GradientTypes.Issues
        End Select

        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, gType)
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Setting DialogResult closes a modal form; reading the choices back is left to the
        ' caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
