' Shows a caller-supplied prompt and window title above a note box that starts with an optional
' default text, and ends by setting DialogResult to OK or Cancel. The note box's contents are left
' in txtNote when the form closes.
Imports DevExpress.XtraEditors
Imports Serilog

Public Class frmTextInputWithSpellCheck

    ''' <summary>
    ''' Stays True while the constructor runs and becomes False only once the form's Load event
    ''' fires.
    ''' </summary>
    Private bIsLoading As Boolean = True

    Public Sub New(Prompt As String, Title As String, Optional defaultText As String = "")

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        lblPrompt.Text = Prompt
        Me.Text = Title

        InitializeTextBox()

        txtNote.Text = defaultText

    End Sub

    Private Sub frmTextInputWithSpellCheck_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        bIsLoading = False
    End Sub

    Private Sub InitializeTextBox()
        Me.Icon = SharedObjects.Globals.Favicon
        txtNote.BackColor = Color.White

    End Sub

    ''' <summary>
    ''' Setting DialogResult closes a dialog shown with ShowDialog and hands this value back to the
    ''' caller.
    ''' </summary>
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
