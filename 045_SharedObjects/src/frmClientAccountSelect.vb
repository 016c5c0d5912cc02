' Shows a modal account picker filled from the "Accounts" table of a caller-supplied DataSet, and
' reports the chosen account ID back. The constructor stores the previous selection and the
' DataSet, then fills the combo box at once. The Next button copies the chosen item's ID into that
' same previous-selection field, which SelectedAccountID returns. Callers should check
' DialogResult before reading the property.
Imports System.Windows.Forms
Imports AlmeVo

Public Class frmClientAccountSelect
    Private mClientID As Integer = 0
    Private mPrevSelected As Integer = 0
    Private mDS As DataSet = Nothing

    Public Sub New(ByVal iClientID As Integer, ByVal prevSelected As Integer, ByVal ds As DataSet)
        InitializeComponent() ' The InitializeComponent() call is required for Windows Forms designer support.

        Icon = Globals.Favicon
        mClientID = iClientID
        mPrevSelected = prevSelected
        mDS = ds

        ' Add any initialization after the InitializeComponent() call.
        LoadAccounts()
    End Sub

    Private Sub LoadAccounts()
        Dim objSelected As ComboObj = Nothing
        ' Each row becomes a ComboObj whose ID is AccountID and whose text is "number - name",
        ' with null fields passed through the xNullFunctions helpers.
        For Each oRow As DataRow In mDS.Tables("Accounts").Rows
            Dim obj As New ComboObj(xNullFunctions.iNull(oRow("AccountID"), 0, True), xNullFunctions.sNull(oRow("AccountNumber"), 0, True) & " - " & xNullFunctions.sNull(oRow("AccountName"), 0, True))

            ' The first row is the default choice; a later row matching mPrevSelected replaces it,
            ' so with rows 5 and 7 a previous value of 7 selects 7, while 9 selects 5.
            If objSelected Is Nothing Then
                objSelected = obj
            End If

            If obj.ID = mPrevSelected Then
                objSelected = obj
            End If

            cmbAccounts.Items.Add(obj)
        Next

        ' With no rows, objSelected stays Nothing and the combo box has no selection.
        cmbAccounts.SelectedItem = objSelected
    End Sub

    Public ReadOnly Property SelectedAccountID As Integer
        Get
            ' Returns the constructor's value until Next succeeds, so after Cancel it still holds
            ' the earlier selection.
            Return mPrevSelected
        End Get
    End Property

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        If cmbAccounts.SelectedItem IsNot Nothing Then
            mPrevSelected = DirectCast(cmbAccounts.SelectedItem, ComboObj).ID
        Else
            ' An empty selection closes the dialog as Cancel and leaves mPrevSelected unchanged.
            MsgBox("You have not selected an account.  The process will be aborted.", MsgBoxStyle.Information, gBrandName)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Return
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmClientAccountSelect_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
