' A modal dialog lists GL accounts in a combo box and returns the ID of the one picked. One
' constructor fills the list from the first table of a dataset, keeping only rows with a positive
' BankID. The other fills it from an expense-account table and names the invoice line item in the
' prompt. Continue stores the selected item's ID and closes with OK, and the caller then reads
' SelectedPaymentGL.
Imports CaliberData
Imports SharedObjects
Imports System.ComponentModel
Imports AlmeVo

Public Class frmSelectPaymentAccount
    ''' <summary>
    ''' Stays 0 unless Continue succeeds, so a dialog closed any other way reports account 0.
    ''' </summary>
    Private mSelAccountID As Integer = 0
    Public Sub New(ByVal ds As DataSet)
        InitializeComponent()
        Me.Icon = Favicon
        btnContinue.Enabled = True
        For Each r As DataRow In ds.Tables(0).Rows
            ' A null BankID becomes 0 through iNull, so such rows are skipped along with
            ' non-positive ones.
            If AlmeVo.xNullFunctions.iNull(r.Item("BankID"), 0, True) > 0 Then
                Dim cmbObj As New ComboObj(AlmeVo.xNullFunctions.iNull(r.Item("AccountID"), 0, True), xNullFunctions.sNull(r.Item("AccountDisplayName"), 0, True))
                cmbPaymentGLs.Items.Add(cmbObj)
            End If

        Next

    End Sub
    Public Sub New(ByVal dtExpenseAccounts As DataTable, ByVal lineItemDesc As String)
        InitializeComponent()
        Me.Icon = Favicon
        btnContinue.Enabled = True
        For Each r As DataRow In dtExpenseAccounts.Rows
            Dim cmbObj As New ComboObj(AlmeVo.xNullFunctions.iNull(r.Item("AccountID"), 0, True), xNullFunctions.sNull(r.Item("AccountDisplayName"), 0, True))
            cmbPaymentGLs.Items.Add(cmbObj)
        Next
        Label1.Text = "Please select an expense GL account for invoice line item: " & lineItemDesc
    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        ' With no selection DialogResult is left unset, so the dialog stays open for another try.
        If cmbPaymentGLs.SelectedItem Is Nothing Then
            MsgBox("You have not selected an account.", MsgBoxStyle.Information, gBrandName)
        Else
            Dim cmbObj As ComboObj = cmbPaymentGLs.SelectedItem
            mSelAccountID = cmbObj.ID
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    Public ReadOnly Property SelectedPaymentGL() As Integer
        Get
            Return mSelAccountID
        End Get
    End Property

    Private Sub frmSelectPaymentAccount_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
