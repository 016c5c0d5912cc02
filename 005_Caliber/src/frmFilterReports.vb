''' <summary>
''' Gives a report toolbar whose mode sets the title text, the file extension offered by the open
''' and save dialogs, and the background gradient. It does no report work itself: the toolbar
''' buttons raise Open, Save or Print with the chosen path, and a host does the work. Call
''' InitUserControl before showing the control, since the dialog filters are set only there. The
''' FilterMode setter changes only the mode field, which the Paint handler reads, and leaves the
''' title and filters as they were.
''' </summary>
Public Class frmFilterReports
    Public Event Print()
    Public Event Save(ByVal fullFilePath As String)
    Public Event Open(ByVal fullFilePath As String)
    Private mMode As AlmeVo.Enums.PlatMapModes = AlmeVo.Enums.PlatMapModes.Violation

    Public Property FilterMode() As AlmeVo.Enums.PlatMapModes
        Get
            Return mMode
        End Get
        Set(ByVal Value As AlmeVo.Enums.PlatMapModes)
            mMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Each of the four handled modes sets a title and one extension for both dialogs. Any other
    ''' mode value keeps its earlier title and filters.
    ''' </summary>
    Public Sub InitUserControl(ByVal mode As AlmeVo.Enums.PlatMapModes)
        Me.mMode = mode

        If Me.mMode = AlmeVo.Enums.PlatMapModes.Violation Then
            txtTitle.Text = "Violation Report"
            ofd.Filter = "TelleVan CM Report files|*.rpv"
            sfd.Filter = "TelleVan CM Report files|*.rpv"

        ElseIf Me.mMode = AlmeVo.Enums.PlatMapModes.Maintenance Then
            txtTitle.Text = "Maintenance Report"
            ofd.Filter = "TelleVan CM Report files|*.rpm"
            sfd.Filter = "TelleVan CM Report files|*.rpm"

        ElseIf Me.mMode = AlmeVo.Enums.PlatMapModes.Delinquency Then
            txtTitle.Text = "Delinquency Report"
            ofd.Filter = "TelleVan CM Report files|*.rpd"
            sfd.Filter = "TelleVan CM Report files|*.rpd"
        ElseIf Me.mMode = AlmeVo.Enums.PlatMapModes.Architecture Then
            txtTitle.Text = "Architectural Report"
            ofd.Filter = "TelleVan CM Report files|*.rpa"
            sfd.Filter = "TelleVan CM Report files|*.rpa"
        End If
    End Sub

    Private Sub tsbOpenReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbOpenReport.Click
        ' Open is raised only when the user confirms the dialog, so cancelling does nothing.
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Any exception from an Open handler is caught and its message is shown to the
            ' user.
            Try
                RaiseEvent Open(ofd.FileName)
            Catch ex As Exception
                Windows.Forms.MessageBox.Show(ex.Message, txtTitle.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click
        ' The suggested file name is the title text, so it is empty when the title checkbox is
        ' off. Unlike Open, an exception from a Save handler is not caught here.
        sfd.FileName = txtTitle.Text
        If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            RaiseEvent Save(sfd.FileName)
        End If
    End Sub

    Private Sub tsbPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbPrint.Click
        RaiseEvent Print()
    End Sub

    Private Sub frmFilterReports_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Horizontal stays as the gradient for any mode that no case below matches.
        Dim gtt As ThemeTools.Functions.GradientTypes = ThemeTools.Functions.GradientTypes.Horizontal

        Select Case mMode
            Case AlmeVo.Enums.PlatMapModes.Architecture
                gtt = ThemeTools.Functions.GradientTypes.ArchitectureTheme
            Case AlmeVo.Enums.PlatMapModes.Violation
                gtt = ThemeTools.Functions.GradientTypes.ViolationTheme
            Case AlmeVo.Enums.PlatMapModes.Delinquency
                gtt = ThemeTools.Functions.GradientTypes.DelinquencyTheme
            Case AlmeVo.Enums.PlatMapModes.Maintenance
                gtt = ThemeTools.Functions.GradientTypes.MaintenanceTheme
        End Select

        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, gtt)
    End Sub

    Private Sub frmFilterReports_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The title box follows the form's width and stays 33 pixels narrower.
        txtTitle.Width = Me.Width - 33
    End Sub

    Private Sub chkTitle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTitle.CheckedChanged
        If chkTitle.Checked = True Then
            txtTitle.Enabled = True
        Else
            txtTitle.Enabled = False
            ' Unchecking discards the title text. Checking the box again enables an empty box and
            ' does not bring the old text back.
            txtTitle.Text = ""
        End If
    End Sub

End Class
