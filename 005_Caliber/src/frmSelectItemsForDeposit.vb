' Lists a unit account's items that can be added to a deposit in a grid with a tick column, and on
' Finish saves each ticked item into a deposit. The constructor stores the account ID and fills
' the grid straight away. Each grid row keeps its source DataRow in Tag, and the Finish handler
' reads the IDs and values it saves from that DataRow. For each ticked row an open deposit is
' looked up first, and the user picks one only when none is found.
Imports AlmeVo
Public Class frmSelectItemsForDeposit
    ''' <summary>
    ''' Account whose items are loaded; it must be set before LoadItems runs.
    ''' </summary>
    Private mUnitAccountID As Integer = 0
    Public Sub New(ByVal iUnitAccountID As Integer)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mUnitAccountID = iUnitAccountID
        ' Must follow the assignment above, since LoadItems passes mUnitAccountID to the stored
        ' procedure.
        LoadItems()
    End Sub
    Private Sub LoadItems()
        Try
            Dim DS As New DataSet
            Dim hParams As ArrayList = New ArrayList()
            Dim sError As String = ""
            hParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mUnitAccountID, "@UnitAccountID", ParameterDirection.Input, 0))
            Dim DBParams() As OleDb.OleDbParameter = hParams.ToArray(GetType(OleDb.OleDbParameter))
            ' Results land in table "DI"; on failure the error is shown and the grid stays empty.
            If Not Globals.DT.ExecuteSPFill("[GetUnitAccountItemsToAddToDeposit]", DBParams, "DI", DS, sError) Then
                MsgBox(sError, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Else
                For Each DR As DataRow In DS.Tables("DI").Rows
                    Dim DGRow As New DataGridViewRow
                    DGRow.CreateCells(dgOwners, RowArray(DR))
                    ' Keeps the whole DataRow so btnFinish_Click can read columns the grid does
                    ' not show, such as ClientID, AccountID, GLTransactionID and Payer.
                    DGRow.Tag = DR
                    dgOwners.Rows.Add(DGRow)
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End Try
    End Sub
    ''' <summary>
    ''' Returns cell values by position, matching the grid's column order: an unticked box, posting
    ''' date, formatted amount, check number.
    ''' </summary>
    Private Function RowArray(ByVal rr As DataRow) As Object()
        Dim Result As New ArrayList()
        Result.Add(False)
        Result.Add(CDate(xNullFunctions.dNull(rr("PostingDate"), 0, True)).ToShortDateString)
        Result.Add(Functions.FormatCurrency(xNullFunctions.decNull(rr("Amount"), 0, True, Nothing)))
        Result.Add(xNullFunctions.sNull(rr("CheckNumber"), 0, True))
        Return Result.ToArray(GetType(Object))
    End Function
    Private Sub btnFinish_Click(sender As Object, e As EventArgs) Handles btnFinish.Click
        Dim iCount As Integer = 0
        For irow As Integer = 0 To dgOwners.Rows.Count - 1
            ' Cell 0 is the tick column that RowArray starts as False.
            If xNullFunctions.bNull(dgOwners.Rows.Item(irow).Cells(0).Value, 0, True) = True Then
                iCount += 1
                Dim DR As DataRow = dgOwners.Rows(irow).Tag
                Dim DepositID As Integer = 0
                Dim sError As String = ""
                Dim sSQL As String = ""
                ' Passes client, account, the current user's RefID and the AllowMultiple setting;
                ' the scalar returned is an open deposit ID, with 0 meaning none was found.
                sSQL = "EXEC GetOpenDepositID " & xNullFunctions.iNull(DR("ClientID"), 1, True) & ", " & xNullFunctions.iNull(DR("AccountID"), 1, True) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ", " & xNullFunctions.bNull(Globals.gDepositSettings.AllowMultiple, 1, True)
                If Globals.DT.SelectScalarInteger(sSQL, DepositID, sError) Then
                    If DepositID = 0 Then
                        ' No open deposit so lets ask the user which
                        ' deposit they would like to add items to.
                        Dim rp As New frmSelectOpenDepositRegister(xNullFunctions.iNull(DR("ClientID"), 0, True), xNullFunctions.iNull(DR("AccountID"), 0, True), 0)
                        ' Cancelling the picker leaves DepositID at 0, so the item below is not
                        ' saved.
                        If rp.ShowDialog = DialogResult.OK Then
                            DepositID = rp.DepositID
                        End If
                    End If
                    If DepositID > 0 Then
                        Dim DI As New Common_Objects.DepositItem()
                        DI.Amount = xNullFunctions.decNull(DR("Amount"), 0, True, Nothing)
                        DI.CheckNumber = xNullFunctions.sNull(DR("CheckNumber"), 0, True)
                        DI.DepositID = DepositID
                        DI.GLTransactionID = xNullFunctions.iNull(DR("GLTransactionID"), 0, True)
                        DI.Payer = xNullFunctions.sNull(DR("Payer"), 0, True)
                        sError = ""
                        ' Failure is detected only through a non-empty sError, which is why it is
                        ' cleared just before.
                        DI.Save(sError)
                        If sError <> "" Then
                            MsgBox(sError, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            iCount -= 1
                        End If
                    End If
                Else
                    MsgBox(sError, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    iCount -= 1
                End If
            End If
        Next
        ' iCount counts ticked rows that did not fail, not saved items, so OK is returned even
        ' when the picker was cancelled for every row.
        If iCount = 0 Then
            ' Reached when no row was ticked or every ticked row had its count undone by an error.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmSelectItemsForDeposit_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Redraws the gradient over the whole client area on every paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
