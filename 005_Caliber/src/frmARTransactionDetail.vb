''' <summary>
''' A modal picker that lists the accounts-receivable transaction DataRows passed in and lets the
''' user choose one. Each DataRow becomes one grid row showing posting date, description and amount,
''' and the DataRow is kept in the row's Tag. Rows flagged as reversed are tinted. When the user
''' confirms, the chosen row's ARTransactionID goes into SelectedARTransactionID and the dialog
''' closes with OK. Cancel leaves that property at 0.
''' </summary>
Public Class FrmARTRansactionDetail

    ''' <summary>
    ''' This stays 0 unless OK is confirmed with a row selected.
    ''' </summary>
    Private mARTransactionID As Integer = 0
    Public Sub New(ar As ArrayList)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        Dim i As Integer = 0
        ' Every element of ar must be a DataRow. i counts every row, so a reversed row's shade
        ' depends on its position in the whole list. For example, reversed rows at positions 0 and
        ' 2 both get the first shade.
        For Each dr As DataRow In ar
            Dim row As New DataGridViewRow()
            row.Tag = dr
            row.CreateCells(dgMain, GetDGRArray(dr))
            If AlmeVo.xNullFunctions.bNull(dr("TransactionReversed"), 0, True) Then
                If i Mod 2 = 0 Then
                    row.DefaultCellStyle.BackColor = Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(132, Byte), Integer))
                Else
                    row.DefaultCellStyle.BackColor = Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(139, Byte), Integer))
                End If
            End If
            dgMain.Rows.Add(row)
            i += 1
        Next
    End Sub
    ''' <summary>
    ''' The cell order must match the grid's column order: date, description, amount.
    ''' </summary>
    Private Function GetDGRArray(ByVal dr As DataRow) As Object()
        Dim ar As New ArrayList
        ar.Add(CDate(AlmeVo.xNullFunctions.dNull(dr("TransactionPostingDate"), 0, True)).ToShortDateString)
        ar.Add(AlmeVo.xNullFunctions.sNull(dr("Description"), 0, True))
        ar.Add(Caliber.Functions.FormatCurrency(dr("TransactionAmount"), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
        Return ar.ToArray(GetType(Object))
    End Function
    ''' <summary>
    ''' This orders DataRows by TransactionPostingDate. Nothing sorts before a row, and any failed
    ''' cast or date conversion counts as equal.
    ''' </summary>
    Private Class SortRows
        Implements IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Try
                If x Is Nothing Then
                    Return -1
                End If
                If y Is Nothing Then
                    Return 1
                End If
                Return Date.Compare(CDate(DirectCast(x, DataRow)("TransactionPostingDate")), CDate(DirectCast(y, DataRow)("TransactionPostingDate")))

            Catch ex As Exception
                Return 0
            End Try
        End Function
    End Class
    Public ReadOnly Property SelectedARTransactionID As Integer
        Get
            Return mARTransactionID
        End Get
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If dgMain.SelectedRows.Count = 0 Then
            MsgBox("You must select a transaction to open.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return
        End If
        ' The ID comes from the DataRow in Tag, not from the shown cells. Only the first selected
        ' row is used.
        mARTransactionID = CInt(DirectCast(dgMain.SelectedRows(0).Tag, DataRow)("ARTransactionID"))
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub FrmARTRansactionDetail_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub
End Class
