''' <summary>
''' Form whose toolbar handlers only show message boxes: ToolStripButton2 shows "Button 2", and the
''' handler named ToolStripButton1_Click is wired to ToolStripButton5 and shows "Button 5"; the load
''' and remaining click handlers do nothing.
''' </summary>
Public Class testXtraForm1

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub
    Private Sub ToolStrip1_Click(sender As Object, e As EventArgs) Handles ToolStrip1.Click

    End Sub

    Private Sub ToolStrip1_Load(sender As Object, e As EventArgs) Handles ToolStrip1.Load

    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        MsgBox("Button 2")
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        MsgBox("Button 5")
    End Sub

    Private Sub testXtraForm1_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
