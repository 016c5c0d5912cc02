' Prompts for a single text value in a dialog. The constructor sets the caption, prompt label and
' starting text, and can hide the save button or cap the input length. The save and close buttons
' set DialogResult to OK or Cancel, and the caller then reads the trimmed text through ReturnVal.
Imports SharedObjects

Public Class frmCaliberInputBox

    Public Sub New(ByVal Title As String, ByVal Prompt As String, ByVal Value As String, ByVal bReadOnly As Boolean, Optional ByVal maxLength As Integer = 0)

        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        Text = Title
        Me.lblPrompt.Text = Prompt
        Me.txtValue.Text = Value
        ' In read-only mode the save button is hidden, so the buttons can only give a Cancel
        ' result.
        If bReadOnly Then
            Me.btnSave.Visible = False
        End If
        ' A maxLength of zero or less leaves the text box's own length limit unchanged.
        If maxLength > 0 Then
            Me.txtValue.Properties.MaxLength = maxLength
        End If
    End Sub

    Public ReadOnly Property ReturnVal() As String
        Get
            ' Whitespace is trimmed, so text such as "  " comes back as an empty string.
            Return Me.txtValue.Text.Trim()

        End Get
    End Property

    Private Sub frmCaliberInputBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
            Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub


    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel


    End Sub

End Class
