' A small modal message box: the constructor puts the given text into lblText, and SimpleButton2
' closes the form.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports CaliberData
Imports Common_Objects
Imports CommonClasses
Imports SharedObjects
Imports ThemeTools
Public Class frmTTMsg

    Sub New(ByVal msg As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        lblText.Text = msg
    End Sub
    Private Sub frmTTMsg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Private Sub SimpleButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton2.Click
        ' Setting DialogResult on a modal form closes it, and ShowDialog then returns OK to the
        ' caller.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
