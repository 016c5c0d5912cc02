' A dialog where the user picks one of a client's transaction accounts and an end date. The
' constructor fills the combo box from a stored procedure and preselects the requested account. OK
' refuses to close until an account is chosen, then stores the picked date at 23:59:59. The caller
' reads SelectedTAcctID and ToDate afterwards.
Imports ThemeTools
Imports AlmeVo
Imports SharedObjects
Public Class frmReportOptionsTAcct

    Private mToDate As Date
    Public Sub New(ByVal clntID As Integer, Optional ByVal tAcctID As Integer = -1)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        LoadCostCenters(clntID, tAcctID)

    End Sub

    Private Sub LoadCostCenters(ByVal clntID As Integer, ByVal tAcctID As Integer)
        Try
            Dim ds As DataSet
            Dim sql As String
            Dim sErrMsg As String
            ds = New DataSet
            sql = ""
            sErrMsg = ""
            sql = "EXEC LoadClientTransactionAccounts " & xNullFunctions.iNull(clntID, 1)
            ' On failure the combo box stays empty, so OK cannot succeed until the dialog is
            ' reopened.
            If Globals.DT.SelectFill(sql, "TA", ds, sErrMsg) = False Then
                MsgBox(sErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            For Each dr As DataRow In ds.Tables("TA").Rows
                Dim cb As ComboObj
                ' The label is the formatted SystemTAcctID alone when TAcctName is empty;
                ' otherwise " - " and the name are added after it.
                cb = New ComboObj(xNullFunctions.iNull(dr("TAcctID")), xNullFunctions.Ensure2DigitsString(xNullFunctions.sNull(dr("SystemTAcctID"))) & IIf(xNullFunctions.sNull(dr("TAcctName")) = "", "", " - " & xNullFunctions.sNull(dr("TAcctName"))))
                ComboBox1.Items.Add(cb)
                ' With the default of -1, nothing is preselected unless a row carries that ID.
                If cb.ID = tAcctID Then
                    ComboBox1.SelectedItem = cb
                End If
            Next
        Catch ex As Exception
            ' Rows added before the exception stay in the list.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If ComboBox1.SelectedItem Is Nothing Then
            MsgBox("You must select a transaction account.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        mToDate = dtpFrom.Value
        mToDate = New Date(mToDate.Year, mToDate.Month, mToDate.Day, 23, 59, 59)
       DialogResult = DialogResult.OK

    End Sub

    Public ReadOnly Property SelectedTAcctID() As Integer
        Get
            ' Returns 0 instead of failing when nothing is selected.
            If ComboBox1.SelectedItem Is Nothing Then Return 0
            Return CType(ComboBox1.SelectedItem, ComboObj).ID
        End Get
    End Property

    Public ReadOnly Property ToDate() As Date
        Get
            Return mToDate
        End Get
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmReportOptionsTAcct_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
