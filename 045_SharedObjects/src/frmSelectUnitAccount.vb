' Lets the user tick entries in a caller-supplied list of ComboObj items, each item's Tag holding
' its checked state. Load fills the checked list box from the list, and Save writes each box state
' back into the Tags before closing with OK. SelectedUnitAccounts returns that same list; Cancel
' leaves the Tags unchanged.
Imports AlmeVo
Imports ThemeTools.Functions

Public Class frmSelectUnitAccount
    Private mARUnitAccounts As ArrayList
    Private Sub frmSelectUnitAccount_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub frmSelectUnitAccount_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Dim cbObj As ComboObj

        For Each cbObj In mARUnitAccounts
            ' The item's Tag, passed through bNull and CBool, sets its starting check.
            clbUnitAccounts.Items.Add(cbObj, CBool(xNullFunctions.bNull(cbObj.Tag, 0, True)))
        Next
    End Sub
    Public Sub New(ByVal arUnitAccounts As ArrayList)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Globals.Favicon
        mARUnitAccounts = arUnitAccounts
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim I As Integer

        For I = 0 To clbUnitAccounts.Items.Count - 1
            CType(clbUnitAccounts.Items(I), ComboObj).Tag = clbUnitAccounts.GetItemChecked(I)
        Next

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Public ReadOnly Property SelectedUnitAccounts As ArrayList
        Get
            Return mARUnitAccounts
        End Get
    End Property

    Private Sub chkCheckAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckAll.CheckedChanged
        clbUnitAccounts.CheckAll()
        ' Forcing True re-raises this event at most once, so every click checks all items and the
        ' box stays ticked.
        chkCheckAll.Checked = True
    End Sub

    Private Sub chkUncheckAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUncheckAll.CheckedChanged
        clbUnitAccounts.UnCheckAll()
        chkUncheckAll.Checked = False
    End Sub
End Class
