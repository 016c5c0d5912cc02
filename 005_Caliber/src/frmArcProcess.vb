''' <summary>
''' Dialog for entering a process name: the constructor puts the given name in the text box, Save
''' trims the text, requires it to be non-empty, stores it and closes with OK, and Close returns
''' Cancel. The caller reads ProcessName after the dialog closes.
''' </summary>
Public Class frmArcProcess
    Dim mName As String = ""
    Public Sub New(ByVal sName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mName = sName
        Me.txtProcessName.Text = mName
        Me.txtProcessName.Focus()
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Whitespace-only text counts as empty, so the dialog stays open.
        If Me.txtProcessName.Text.Trim = "" Then
            MsgBox("Please enter a name.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Me.txtProcessName.Focus()
            Exit Sub
        End If
        ' For example, "  Arc 1 " is stored as "Arc 1".
        mName = Me.txtProcessName.Text.Trim
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' mName is left unchanged, so after Cancel ProcessName still returns the name passed to
        ' the constructor.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Public ReadOnly Property ProcessName() As String
        Get
            Return mName
        End Get
    End Property

    Private Sub frmArcProcess_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.FiveColor)
    End Sub
End Class
