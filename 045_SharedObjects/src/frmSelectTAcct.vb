' A dialog that shows transaction accounts in a checked list box, with every item checked at the
' start, and lets the user narrow the choice before confirming. One constructor fills the list
' from the first table of a DataSet. The other takes ready ComboObj items and shows a prompt about
' printing statements. After the dialog returns OK, the caller reads SelectedTAcctIDs to get the
' checked IDs.
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Layout
Imports DevExpress.Utils.Win
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports ThemeTools

Public Class frmSelectTAcct


'used for transaction accounts

    Public Sub New(ByVal ds As DataSet)
        InitializeComponent()
        Me.Icon = Favicon
        ' Select with an empty filter returns every row, ordered by TAcctName; rows whose name
        ' comes back empty are skipped.
        For Each dr As DataRow In ds.Tables(0).Select("", "TAcctName")
            If sNull(dr("TAcctName"), 0, True) <> "" Then
                Dim co As New ComboObj(CInt(iNull(dr("TAcctID"), 0, True)), sNull(dr("TAcctName"), 0, True))

                clbTAccts.Items.Add(co, True)
            End If
        Next
    End Sub

    Private mARTAccts As ArrayList
    Public ReadOnly Property SelectedTAcctIDs() As ArrayList
        Get
            ' The list is rebuilt on each read from the current check state, so IDs follow list
            ' order and reflect the state at the time of the call.
            mARTAccts = New ArrayList
            For i As Integer = 0 To Me.clbTAccts.Items.Count - 1


                If Me.clbTAccts.GetItemChecked(i) = True Then
                    mARTAccts.Add(CType(clbTAccts.Items(i), ComboObj).ID)

                End If
            Next
            Return mARTAccts
        End Get
    End Property


    Public Sub New(ByVal ar As ArrayList)
        InitializeComponent()
        Me.Icon = Favicon
        Label1.Text = "Select transaction accounts to print statements for."
        For Each a As ComboObj In ar
            If a.ToString <> "" Then

                clbTAccts.Items.Add(a, True)
            End If
        Next
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' DialogResult is set only when at least one item is checked, so an empty selection never
        ' yields OK.
        If clbTAccts.CheckedItems.Count = 0 Then
            MsgBox("At least 1 transaction account must be selected.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmSelectTAcct_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub chkAllClient_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllClient.CheckedChanged
        ' Resets the box to checked after any change, so it acts like a button; its Click handler
        ' does the work.
        chkAllClient.Checked = True

    End Sub

    Private Sub chkUncheckAllClient_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAllClient.CheckedChanged
        ' Resets the box to unchecked after any change, so it never stays ticked after clearing
        ' the list.
        chkUncheckAllClient.Checked = False

    End Sub

    Private Sub chkUncheckAllClient_Click(sender As Object, e As EventArgs) Handles chkUncheckAllClient.Click
        Dim i As Integer
        For i = 0 To clbTAccts.Items.Count - 1
            clbTAccts.SetItemChecked(i, False)
        Next
    End Sub

    Private Sub chkAllClient_Click(sender As Object, e As EventArgs) Handles chkAllClient.Click
        Dim i As Integer
        For i = 0 To clbTAccts.Items.Count - 1
            clbTAccts.SetItemChecked(i, True)
        Next
    End Sub
End Class
