''' <summary>
''' Prompts for a value in a dialog. The constructor sets the caption, prompt label and starting
''' text, and hides the save button in read-only mode. The save and close buttons set DialogResult
''' to OK or Cancel. The caller then reads the trimmed text through ReturnVal. Unlike the text input
''' box, this dialog sets no input length limit.
''' </summary>
Public Class frmCaliberInputBoxDecimal

    Public Sub New(ByVal Title As String, ByVal Prompt As String, ByVal Value As String, ByVal bReadOnly As Boolean)

        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        Text = Title
        Me.lblPrompt.Text = Prompt
        Me.txtValue.Text = Value
        If bReadOnly Then
            Me.btnSave.Visible = False
        End If

    End Sub

    Public ReadOnly Property ReturnVal() As String
        Get
            Return Me.txtValue.Text.Trim()

        End Get
    End Property

    Private Sub frmCaliberInputBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
            Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub


    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel


    End Sub

End Class
