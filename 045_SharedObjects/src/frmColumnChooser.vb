' Shows a dialog for choosing how much GL history to load: all of it, the current year, or a
' number of months. The constructor preselects the option passed in. The radio buttons control
' whether the month box is enabled. Once either button sets DialogResult, the caller reads GLHI
' and XMonths.
Imports AlmeVo
Imports AlmeVo.clsGeneralFunctions
Imports DevExpress.XtraEditors

Public Class frmColumnChooser


    Public Sub New(currGLHI As Enums.GLHistoryOptions, xMonths As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.Icon = Globals.Favicon

        ' Disabled first so that only the XMonths branch turns it back on, since checking its
        ' radio button raises CheckedChanged.
        nudMonths.Enabled = False

        Select Case currGLHI
            Case Is = Enums.GLHistoryOptions.AllHistory
                rdoLoadAll.Checked = True
            Case Is = Enums.GLHistoryOptions.CurrentYear
                rdoCurrentYear.Checked = True
            Case Is = Enums.GLHistoryOptions.XMonths
                rdoLoadXMonths.Checked = True
                Try
                    ' If the control rejects xMonths, 12 months is used instead.
                    nudMonths.Value = xMonths
                Catch ex As Exception
                    nudMonths.Value = 12
                End Try
        End Select
    End Sub


    Private Sub FrmColumnChooser_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' The gradient is redrawn over the whole client area on every paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub btnSaveExit_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveExit.Click
        ' Setting DialogResult closes a form that is shown modally.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    Public ReadOnly Property GLHI As Enums.GLHistoryOptions
        Get
            ' If no radio button is checked, the enum's default value is returned.
            If rdoCurrentYear.Checked Then
                GLHI = Enums.GLHistoryOptions.CurrentYear
            ElseIf rdoLoadAll.Checked Then
                GLHI = Enums.GLHistoryOptions.AllHistory
            ElseIf rdoLoadXMonths.Checked Then
                GLHI = Enums.GLHistoryOptions.XMonths
            End If
        End Get
    End Property
    
    Public ReadOnly Property XMonths As Integer
        Get
            ' This is returned even when another option is chosen.
            Return nudMonths.Value
        End Get
    End Property
    Private Sub rdoLoadXMonths_CheckedChanged(sender As Object, e As EventArgs) Handles rdoLoadXMonths.CheckedChanged
        If rdoLoadXMonths.Checked Then
            nudMonths.Enabled = True
        Else
            nudMonths.Enabled = False
        End If
    End Sub

    Private Sub frmColumnChooser_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
