' Shows a dialog for picking one type from the "PBKT" table of a caller-supplied DataSet, with an
' "All Types" entry of ID 0 listed first; the OK or Cancel button sets DialogResult, and the
' caller then reads the chosen ID from SelectedType.
Imports System.Windows.Forms
Imports AlmeVo
Imports ThemeTools.Functions
Imports System.Drawing.Drawing2D

Public Class frmPBKTypes

    Private mDS As DataSet

    Public Sub New(ByVal ds As DataSet)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = Globals.Favicon
        mDS = ds
        ' Added before the table rows, so ID 0 stands for all types and sits at index 0.
        cmbPBKTypes.Items.Add(New ComboObj(0, "All Types"))
        For Each r As DataRow In mDS.Tables("PBKT").Rows
            cmbPBKTypes.Items.Add(New ComboObj(CInt(xNullFunctions.iNull(r.Item("TypeID"), 0, True)), xNullFunctions.sNull(r.Item("PBKType"), 0, True)))
        Next
        ' Starting on index 0 gives SelectedType an item to cast even when the user changes
        ' nothing.
        cmbPBKTypes.SelectedIndex = 0
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Public ReadOnly Property SelectedType As Integer
        Get
            Return CType(cmbPBKTypes.SelectedItem, ComboObj).ID
        End Get
    End Property

    Private Sub frmPBKTypes_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Runs on every repaint, so the gradient fills the current client area after resizing.
        PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
