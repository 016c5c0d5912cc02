''' <summary>
''' Lets the user choose one owner when several share the given name. The constructor fills the grid
''' with one row per OwnerSelection and tags each row with its object. Finish, or a double-click,
''' reads the ContactID from the selected row into SelectedItem and closes with OK. Cancel closes
''' with Cancel, so callers should read SelectedItem only after OK.
''' </summary>
Public Class frmOwnerSelect
    ''' <summary>
    ''' Stays 0 unless Finish runs with a row selected.
    ''' </summary>
    Private mSelectedItem As Integer = 0

    Public Sub New(OwnerName As String, arOwners As ArrayList)


        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        Me.lblOwner.Text = "The selected owner '" & OwnerName & "' exists multiple times, please specify which owner you wish to use."

        Dim s As OwnerSelection

        ' Every list element must be an OwnerSelection, or the loop's cast fails at runtime.
        For Each s In arOwners
            Dim ar As New ArrayList
            ar.Add(s.Address)
            ar.Add(s.AccountNumber)
            Dim Row As New ControlsLib.DJDataGridViewRow
            Row.CreateCells(Me.dgOwners, New Object() {s.Address, s.AccountNumber})
            ' The tag keeps the whole object, so Finish finds the ContactID even after the grid is
            ' re-sorted.
            Row.Tag = s
            Me.dgOwners.Rows.Add(Row)
        Next
    End Sub

    Public ReadOnly Property SelectedItem() As Integer
        Get
            Return mSelectedItem
        End Get
    End Property

    Private Sub btnFinish_Click(sender As System.Object, e As System.EventArgs) Handles btnFinish.Click
        ' With nothing selected the dialog stays open and DialogResult is left unset.
        If Me.dgOwners.SelectedRows.Count = 0 Then
            MsgBox("You must first select an owner before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return
        Else
            ' If several rows are selected, only the first in SelectedRows is used.
            mSelectedItem = CType(Me.dgOwners.SelectedRows.Item(0).Tag, OwnerSelection).ContactID

        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub


    Private Sub dgOwners_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgOwners.CellDoubleClick
        ' A double-click goes through Finish, so the same selection check applies.
        Me.btnFinish.PerformClick()
    End Sub


    Private Sub frmOwnerSelect_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)

    End Sub
End Class
