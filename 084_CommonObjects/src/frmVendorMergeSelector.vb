' Shows a dialog listing the vendor rows of a passed grid, except the target vendor, as checkable
' items, so the user can tick vendors to merge into that target. After it closes with OK, the
' caller reads the ticked vendor IDs from SelectedMergeIDs.
Imports AlmeVo
Imports SharedObjects

Public Class frmVendorMergeSelector

    Public Sub New(ByVal dgvr As Object, ByVal vendorID As Integer, ByVal vendorName As String)

        ' This call is required by the designer.
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        Me.CheckedListBox1.CheckOnClick = True

        Me.Label1.Text = "Select 1 or more vendors to merge into " & vendorName & ", all invoices, work orders, etc. of selected vendors will become properties of " & vendorName & "."

        ' The dgvr parameter is typed Object, so allRows is resolved at run time, and each row's
        ' Tag must hold a DataRow with VendorID and CompanyName.
        For Each dgvr1 As DataGridViewRow In dgvr.allRows
            ' Leaves out the target vendor, so it cannot be offered for merging into itself.
            If Not (CType(dgvr1.Tag, DataRow)!VendorID = vendorID) Then
                Dim cboItem As New ComboObj(CInt(xNullFunctions.iNull(CType(dgvr1.Tag, DataRow)!VendorID, 0, True)), xNullFunctions.sNull(CType(dgvr1.Tag, DataRow)!CompanyName, 0, True))
                Me.CheckedListBox1.Items.Add(cboItem)
            End If
        Next

    End Sub
    Public ReadOnly Property SelectedMergeIDs As ArrayList
        Get
            Dim list As New ArrayList()
            ' Only ticked items are read, and each is cast back to the ComboObj added in the
            ' constructor.
            For Each cb As ComboObj In Me.CheckedListBox1.CheckedItems()
                list.Add(cb.ID)
            Next
            Return list
        End Get
    End Property
    Private Sub btnFinish_Click(sender As Object, e As EventArgs) Handles btnFinish.Click
        ' With nothing ticked, no confirmation is asked and the form closes with OK, leaving
        ' SelectedMergeIDs empty.
        If Me.CheckedListBox1.CheckedItems().Count > 0 Then
            Dim msgresult1 As MsgBoxResult = MsgBox("Are you sure that you wish to merge these vendors, this operation cannot be reversed.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm")
            ' Answering No returns before DialogResult is set, so the form stays open for another
            ' choice.
            If (msgresult1 = MsgBoxResult.No) Then
                Exit Sub
            End If
        End If

        Me.DialogResult = DialogResult.OK

    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmVendorMergeSelector_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Call ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
