Imports ThemeTools

Public Class FrmThreadedReportsMessage

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

    End Sub
    ''' <summary>
    ''' msg replaces the label text loaded from resources.
    ''' </summary>
    Public Sub New(msg As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        RadLabel1.Text = msg

    End Sub

    ''' <summary>
    ''' A checked box returns Abort instead of OK, so the caller can tell the user opted out.
    ''' </summary>
    Private Sub RadButton1_Click(sender As System.Object, e As System.EventArgs) Handles RadButton1.Click
        If CheckBox1.Checked Then
            Me.DialogResult = Windows.Forms.DialogResult.Abort
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub FrmThreadedReportsMessage_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
