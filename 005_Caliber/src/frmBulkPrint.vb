''' <summary>
''' A user control that collects bulk-print choices from its check boxes and passes them to the host
''' through events instead of printing anything itself. Turning bulk mode on enables the print
''' button and the labels option, and turning it off also clears labels. Clicking print raises Print
''' with a chosen file path when single-document output is checked, or an empty string otherwise.
''' The mode set through InitUserControl or FilterMode picks the background gradient drawn on Paint.
''' </summary>
Public Class frmBulkPrint
    Inherits System.Windows.Forms.UserControl
    Event BulkPrintModeChanged(ByVal bIsBulkPrintMode As Boolean)
    Event PrintLabelsChanged()
    Event Print(ByVal file As String)

    Private mMode As AlmeVo.Enums.PlatMapModes = 0

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Property FilterMode() As AlmeVo.Enums.PlatMapModes
        Get
            Return mMode
        End Get
        Set(value As AlmeVo.Enums.PlatMapModes)
            mMode = value
        End Set
    End Property

    ''' <summary>
    ''' Has the same effect as setting FilterMode and does not repaint, so a new gradient appears
    ''' only on the next Paint.
    ''' </summary>
    Public Sub InitUserControl(ByVal md As AlmeVo.Enums.PlatMapModes)
        mMode = md
    End Sub

    Private Sub chkBulkPrintMode_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkBulkPrintMode.CheckedChanged
        Application.DoEvents()
        btnPrint.Enabled = chkBulkPrintMode.Checked
        chkPrintLabels.Enabled = chkBulkPrintMode.Checked
        ' If labels was checked, clearing it raises PrintLabelsChanged before BulkPrintModeChanged
        ' is raised below.
        If chkPrintLabels.Enabled = False Then chkPrintLabels.Checked = False
        RaiseEvent BulkPrintModeChanged(chkBulkPrintMode.Checked)
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        Dim Fname As String = ""
        If chkOneWordDoc.Checked = True Then
            ' Cancelling the dialog aborts without raising Print.
            If sfd.ShowDialog <> DialogResult.OK Then Exit Sub

            Fname = sfd.FileName
        End If

        RaiseEvent Print(Fname)
    End Sub

    Private Sub chkPrintLabels_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkPrintLabels.CheckedChanged
        RaiseEvent PrintLabelsChanged()
    End Sub

    Private Sub chkOneWordDoc_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkOneWordDoc.CheckedChanged
        ' Only the enabled state changes, and the box keeps its checked value.
        chkShowWhenDone.Enabled = chkOneWordDoc.Checked
    End Sub

    Private Sub frmBulkPrint_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
        Dim gt As ThemeTools.Functions.GradientTypes = ThemeTools.Functions.GradientTypes.Light_Dark

        ' A mode matching no Case keeps the Light_Dark default.
        Select Case mMode
            Case AlmeVo.Enums.PlatMapModes.ArcMap
                gt = ThemeTools.Functions.GradientTypes.Dark_Light
            Case AlmeVo.Enums.PlatMapModes.Main
                gt = ThemeTools.Functions.GradientTypes.Light_Dark
            Case AlmeVo.Enums.PlatMapModes.Commercial
                gt = ThemeTools.Functions.GradientTypes.Blue_DarkBlue
            Case AlmeVo.Enums.PlatMapModes.CriticalPath
                gt = ThemeTools.Functions.GradientTypes.DarkRed_Red
        End Select

        ThemeTools.Functions.PaintGradient(ClientRectangle, e, gt)
    End Sub
End Class
