' A dialog that keeps one document path and reports the user's choices only by raising events:
' Save and Cancel each raise an event, set the dialog result and close, while the refresh icon
' raises an event carrying the stored path.
Imports System.Windows.Forms

Public Class frmViewEditDocument
    ''' <summary>
    ''' Path given to the constructor; it leaves the form only through RefreshDocument.
    ''' </summary>
    Dim mfile As String = ""
    Public Event LetterSaved()
    Public Event LetterCanceled()
    Public Event RefreshDocument(ByRef file As String)

    Public Sub New(ByRef mf As String)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mfile = mf
    End Sub
    Private Sub frmViewEditDocument_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
    Private Sub btnSaveLetter_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveLetter.Click
        ' The event fires before the result is set and the form closes, so handlers run while the
        ' form is still open.
        RaiseEvent LetterSaved()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent LetterCanceled()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub pbRefresh_Click(sender As System.Object, e As System.EventArgs) Handles pbRefresh.Click
        ' The field is passed ByRef, so a handler that assigns a new path changes what later
        ' refreshes send.
        RaiseEvent RefreshDocument(mfile)

    End Sub
    Private Sub pbRefresh_MouseEnter(sender As System.Object, e As System.EventArgs) Handles pbRefresh.MouseEnter
        ToolTip1.SetToolTip(pbRefresh, "Click here only if you're unable to edit this document.")

    End Sub

    Private Sub pbRefresh_MouseLeave(sender As System.Object, e As System.EventArgs) Handles pbRefresh.MouseLeave
        ' An empty tip hides the tooltip until the pointer enters again and sets the text.
        ToolTip1.SetToolTip(pbRefresh, "")
    End Sub
End Class
