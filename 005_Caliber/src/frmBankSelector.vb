''' <summary>
''' Asks which bank to work with (the ACH, validation and payment runs of the main window). It lists
''' the banks from LoadBanks; OK is allowed once one is chosen, and CurBank gives that bank.
''' </summary>
Public Class frmBankSelector
    Inherits System.Windows.Forms.Form

    Private WithEvents lstBanks As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
    Private WithEvents btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Enabled = False, .Dock = DockStyle.Right}
    Private ReadOnly btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Right}

    Public Sub New()
        Dim pnlButtons As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}
        pnlButtons.Controls.Add(btnOK)
        pnlButtons.Controls.Add(btnCancel)
        Controls.Add(lstBanks)
        Controls.Add(pnlButtons)
        Text = "Select a Bank"
        ClientSize = New Size(320, 300)
        StartPosition = FormStartPosition.CenterParent
        AcceptButton = btnOK
        CancelButton = btnCancel
        Icon = SharedObjects.Globals.Favicon
    End Sub

    ''' <summary>The bank chosen in the list, or Nothing when none is.</summary>
    Public ReadOnly Property CurBank As Common_Objects.Bank
        Get
            Return TryCast(lstBanks.SelectedItem, Common_Objects.Bank)
        End Get
    End Property

    Private Sub frmBankSelector_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        Dim erMsg As String = ""
        If Not DT.SelectFill("EXEC LoadBanks", "B", ds, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If
        For Each dr As DataRow In ds.Tables("B").Rows
            lstBanks.Items.Add(New Common_Objects.Bank(dr))
        Next
    End Sub

    Private Sub lstBanks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstBanks.SelectedIndexChanged
        btnOK.Enabled = lstBanks.SelectedItem IsNot Nothing
    End Sub

    Private Sub lstBanks_DoubleClick(sender As Object, e As EventArgs) Handles lstBanks.DoubleClick
        If lstBanks.SelectedItem IsNot Nothing Then btnOK.PerformClick()
    End Sub

End Class
