' Lets the user report either all statuses or a chosen subset through the SelectionChanged event.
' FilterMode should be set before InitUserControl, which relabels and shows or hides the check
' boxes; the same mode picks the background gradient. The radio-button handler raises the event
' itself and sets bSuppress while it runs, so any check-box change events fired meanwhile are
' ignored. Any other check-box change goes through RaiseChangedEvent.
Imports AlmeVo.Enums
Public Class frmFilterStage
    ''' <summary>
    ''' Handlers depend on the argument order: bAll, print, then open, past due, monitored, closed,
    ''' bypassed and service requests.
    ''' </summary>
    Public Event SelectionChanged(ByVal bAll As Boolean, ByVal bPrint As Boolean, ByVal bOpen As Boolean, _
        ByVal bPastDue As Boolean, ByVal bMonitored As Boolean, ByVal bClosed As Boolean, ByVal bBypassed As Boolean, ByVal bServiceReq As Boolean)
    ''' <summary>
    ''' While True, the check-box handler exits without raising an event.
    ''' </summary>
    Private bSuppress As Boolean = False
    ''' <summary>
    ''' Defaults to Properties, so the properties layout and gradient apply unless FilterMode is set
    ''' first.
    ''' </summary>
    Private mMode As PlatMapModes = PlatMapModes.Properties

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Property FilterMode() As PlatMapModes
        Get
            Return mMode
        End Get
        Set(ByVal Value As PlatMapModes)
            mMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Only Properties gets the violations wording; every other mode gets the issues wording, shows
    ''' service requests instead of bypassed, and moves chkClosed and Panel1 lower (95 and 170
    ''' rather than 72 and 152).
    ''' </summary>
    Public Sub InitUserControl()
        If mMode = PlatMapModes.Properties Then
            rAll.Text = "All Statuses"
            rSelected.Text = "Selected Statuses"
            chkOpen.Text = "Open Violations"
            chkPastDue.Text = "Past Due Violations"
            chkClosed.Text = "Closed Violations"
            chkBypassed.Visible = True
            chkServiceRequests.Visible = False
            chkClosed.Top = 72
            Panel1.Top = 152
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
    End Sub


    ''' <summary>
    ''' Switching buttons fires CheckedChanged on both, and the Name and Checked tests let only the
    ''' newly checked button raise the event. Going from rAll to rSelected, rAll arrives unchecked
    ''' and is skipped, so one switch raises one event.
    ''' </summary>
    Private Sub rAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rAll.CheckedChanged, rSelected.CheckedChanged
        Me.Cursor = Cursors.WaitCursor
        Cursor.Show()
        bSuppress = True
        ' The individual check boxes can be edited only in selected mode.
        pnlMain.Enabled = rSelected.Checked
        If sender.Name.ToString() = "rAll" And rAll.Checked Then
            ' With rAll, every status flag except bypassed is forced True, while bypassed follows
            ' its own box.
            RaiseEvent SelectionChanged(True, chkPrint.Checked, True, True, True, True, chkBypassed.Checked, True)
        ElseIf sender.Name.ToString() = "rSelected" And rSelected.Checked Then
            RaiseEvent SelectionChanged(False, chkPrint.Checked, chkOpen.Checked, chkPastDue.Checked, chkMonitoredItems.Checked, chkClosed.Checked, chkBypassed.Checked, chkServiceRequests.Checked)
        End If
        bSuppress = False
        Me.Cursor = Cursors.Default
        Cursor.Show()
    End Sub

    Private Sub chkPrint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrint.CheckedChanged, chkOpen.CheckedChanged, chkPastDue.CheckedChanged, chkClosed.CheckedChanged, chkBypassed.CheckedChanged, chkMonitoredItems.CheckedChanged, chkServiceRequests.CheckedChanged
        If bSuppress = True Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Cursor.Show()
        RaiseChangedEvent()
        Me.Cursor = Cursors.Default
        Cursor.Show()
    End Sub

    Public Sub RaiseChangedEvent()
        ' bAll follows rAll, and the status flags are reported as True when rAll is checked.
        RaiseEvent SelectionChanged(rAll.Checked, chkPrint.Checked, IIf(rAll.Checked, True, chkOpen.Checked), IIf(rAll.Checked, True, chkPastDue.Checked), IIf(rAll.Checked, True, chkMonitoredItems.Checked), IIf(rAll.Checked, True, chkClosed.Checked), chkBypassed.Checked, IIf(rAll.Checked, True, chkServiceRequests.Checked))
    End Sub

    ''' <summary>
    ''' Any mode not listed keeps the Abstract default.
    ''' </summary>
    Private Sub frmFilterStage_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim nGrad As ThemeTools.Functions.GradientTypes = ThemeTools.Functions.GradientTypes.Abstract
        Select Case mMode
            Case PlatMapModes.Locations
                nGrad = ThemeTools.Functions.GradientTypes.PropertyLocation
            Case PlatMapModes.Properties
                nGrad = ThemeTools.Functions.GradientTypes.Abstract
            Case PlatMapModes.Arcs
                nGrad = ThemeTools.Functions.GradientTypes.FilterSearch
            Case PlatMapModes.APTaxAccounts
                nGrad = ThemeTools.Functions.GradientTypes.AP_APTaxAccount
        End Select
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, nGrad)
    End Sub

End Class
