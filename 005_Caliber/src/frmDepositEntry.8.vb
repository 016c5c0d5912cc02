' Builds HTML table rows for a printable listing of the deposit batch from the visible columns of
' the batch grid, checks IDs against database tables, and handles grid mouse and edit events.
' GetRowValues and GetSubTotal walk gvBatch.Columns with the same exclusion rules per deposit
' type, so the subtotal label spans the cells that come before Amount. Every method uses the same
' pattern: log Enter, start a stopwatch, log Fault and rethrow on error, and log the elapsed time
' in Finally. The mouse handlers let only the Post column be edited inline, and a change to Post
' recomputes the batch total.
Imports System.Reflection
Imports DevExpress.XtraBars
Imports AlmeVo

Partial Public Class frmDepositEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Methods"
    ''' <summary>
    ''' Returns one HTML row: a right-aligned "Sub-Total:" label spanning ii cells, then the
    ''' formatted subtotal. ii counts the visible, non-excluded columns that come before Amount in
    ''' the order of gvBatch.Columns. Example: for a Receipt, visible columns Date, Check,
    ''' DepositSlip and Amount give ii = 3, so the subtotal sits in the fourth cell, under Amount.
    ''' </summary>
    Private Function GetSubTotal(ByVal DepositType As AlmeVo.Enums.DepositTypes, ByVal subtotal As Decimal) As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Deposit Entry", New Object() {DepositType, subtotal}, False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sRV As String = ""
            Dim ii As Int32 = 0
            sRV &= "<tr>"
            ' Any other deposit type skips both loops and leaves ii at 0, which yields colspan
            ' "0".
            Select Case DepositType
                Case AlmeVo.Enums.DepositTypes.Receipt
                    For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gvBatch.Columns
                        ' This exclusion list must match the Receipt branch of GetRowValues, or
                        ' the label span and the row cells stop lining up.
                        If gc.FieldName <> "DebitGLAccount" And gc.FieldName <> "CreditGLAccount" And gc.FieldName <> "Post" Then
                            If gc.Visible = True Then
                                ' Reaching Amount ends the count, so columns after it are never
                                ' counted. If Amount is hidden or absent, every eligible visible
                                ' column is counted.
                                If gc.FieldName <> "Amount" Then
                                    ii += 1
                                Else : Exit For
                                End If
                            End If
                        End If
                    Next
                Case AlmeVo.Enums.DepositTypes.Adjustment
                    For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gvBatch.Columns
                        ' Adjustment batches exclude a different set of columns, matching the
                        ' Adjustment branch of GetRowValues.
                        If gc.FieldName <> "TransactionAccount" And gc.FieldName <> "PostingCode" And gc.FieldName <> "Post" And gc.FieldName <> "Owner" And gc.FieldName <> "Address" And gc.FieldName <> "AccountNumber" Then
                            If gc.Visible = True Then
                                If gc.FieldName <> "Amount" Then
                                    ii += 1
                                Else : Exit For
                                End If
                            End If
                        End If
                    Next
            End Select
            sRV &= "      <td colspan=" & """" & ii & """" & " align=" & """right" & """" & ">Sub-Total:&nbsp;&nbsp;</td>"
            ' The top border on the subtotal cell separates it from the Amount cells printed above
            ' it.
            sRV &= "      <td style=" & """text-align:right; border-top: 1px solid black;" & """" & ">" & Functions.FormatCurrency(subtotal, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & "</td>"
            sRV &= "   </tr>"
            Return sRV
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Function
    ''' <summary>
    ''' Builds one HTML row from dr, with one cell per visible column that passes the same filters
    ''' GetSubTotal uses. A non-empty Except becomes an extra leading cell. Field values are
    ''' concatenated as they are.
    ''' </summary>
    Private Function GetRowValues(ByVal DepositType As AlmeVo.Enums.DepositTypes, ByRef dr As DataRow, ByVal Except As String) As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Deposit Entry", New Object() {DepositType, dr, Except}, False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sRV As String = ""
            sRV &= "<tr>"
            If Except <> "" Then sRV &= "<td nowrap>" & Except & "</td>"
            Select Case DepositType
                Case AlmeVo.Enums.DepositTypes.Receipt
                    For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gvBatch.Columns
                        If gc.FieldName <> "DebitGLAccount" And gc.FieldName <> "CreditGLAccount" And gc.FieldName <> "Post" Then
                            If gc.Visible = True Then
                                If gc.FieldName = "DepositSlip" Then
                                    ' DepositSlip is shown as "yes" or "no" from
                                    ' xNullFunctions.bNull of the field, not as its raw value.
                                    sRV &= "<td nowrap>" & IIf(xNullFunctions.bNull(dr(gc.FieldName), 0, True), "yes", "no") & "</td>"
                                ElseIf gc.FieldName = "Amount" Then
                                    ' Amount is right-aligned so it lines up with the subtotal
                                    ' cell that GetSubTotal places under this column.
                                    sRV &= "<td nowrap align=" & """right" & """" & ">" & dr(gc.FieldName) & "</td>"
                                Else
                                    sRV &= "<td nowrap>" & dr(gc.FieldName) & "</td>"
                                End If
                            End If
                        End If
                    Next
                Case AlmeVo.Enums.DepositTypes.Adjustment
                    For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gvBatch.Columns
                        If gc.FieldName <> "TransactionAccount" And gc.FieldName <> "PostingCode" And gc.FieldName <> "Post" And gc.FieldName <> "Owner" And gc.FieldName <> "Address" And gc.FieldName <> "AccountNumber" Then
                            If gc.Visible = True Then
                                If gc.FieldName = "DepositSlip" Then
                                    ' In Adjustment rows only the Amount cell keeps nowrap, so
                                    ' other cells may wrap.
                                    sRV &= "<td>" & IIf(xNullFunctions.bNull(dr(gc.FieldName), 0, True), "yes", "no") & "</td>"
                                Else
                                    If gc.FieldName = "Amount" Then
                                        sRV &= "<td nowrap align=" & """right" & """" & ">" & dr(gc.FieldName) & "</td>"
                                    Else
                                        sRV &= "<td>" & dr(gc.FieldName) & "</td>"
                                    End If
                                End If
                            End If
                        End If
                    Next
            End Select
            sRV &= "</tr>"
            Return sRV
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Function
    ''' <summary>
    ''' Returns whether ID names a record of the kind given by typ that is not marked deleted. For
    ''' every kind except ClientID, the record must also belong to client compID. An ID of 0 returns
    ''' False and an unrecognised typ returns True, and neither case runs a query.
    ''' </summary>
    Private Function IDIsValid(ByVal typ As String, ByVal ID As Integer, ByVal compID As Integer) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Deposit Entry", New Object() {typ, ID, compID}, False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()
        Try
            If ID = 0 Then Return False
            Dim iCount As Integer = 0
            Dim sErr As String, sql As String
            sErr = "" : sql = ""
            Select Case typ
                Case "ClientID"
                    sql = "SELECT COUNT(ClientID) FROM Clients WHERE IsDeleted = 0 AND ClientID = " & xNullFunctions.iNull(ID, 1, True)
                Case "TAcctID"
                    ' Transaction accounts have no ClientID filter of their own, so ownership is
                    ' checked through the link table. An account not linked to compID counts as
                    ' invalid.
                    sql = "SELECT COUNT(ta.TAcctID) FROM TransactionAccounts ta INNER JOIN LinkClientToTransactionAccount l ON ta.TAcctID = l.TAcctID WHERE ta.IsDeleted = 0 AND ta.TAcctID = " & xNullFunctions.iNull(ID, 1, True) & " AND l.ClientID = " & xNullFunctions.iNull(compID, 1, True)
                Case "PostingCodeID"
                    sql = "SELECT COUNT(PostingCodeID) FROM PostingCodes WHERE IsDeleted = 0 AND PostingCodeID = " & xNullFunctions.iNull(ID, 1, True) & " AND ClientID = " & xNullFunctions.iNull(compID, 1, True)
                Case "CostCenterID"
                    sql = "SELECT COUNT(CostCenterID) FROM CostCenters WHERE IsDeleted = 0 AND CostCenterID = " & xNullFunctions.iNull(ID, 1, True) & " AND ClientID = " & xNullFunctions.iNull(compID, 1, True)
                Case "UnitAccountID"
                    sql = "SELECT COUNT(UnitAccountID) FROM UnitAccounts WHERE IsDeleted = 0 AND UnitAccountID = " & xNullFunctions.iNull(ID, 1, True) & " AND ClientID = " & xNullFunctions.iNull(compID, 1, True)
                Case Else
                    Return True
            End Select
            ' sErr is not checked. The result depends only on iCount, which starts at 0, so a
            ' count of zero gives False.
            DT.SelectScalarInteger(sql, iCount, sErr)
            Return iCount > 0
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Function

#End Region

#Region "Events"


    ''' <summary>
    ''' Only an edit to Post changes which rows count toward the total, so edits to other columns
    ''' skip BatchTotal.
    ''' </summary>
    Private Sub gvBatch_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvBatch.CellValueChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Deposit Entry", New Object() {sender, e}, False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()
        Try
            If e.Column.FieldName = "Post" Then
                BatchTotal()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Hit-tests the cursor to decide whether the grid is editable. A click on a cell outside Post
    ''' closes any open editor, commits the current row and turns editing off. A click on Post turns
    ''' editing on so the value can be toggled. Clicks outside rows leave Editable as it was.
    ''' </summary>
    Private Sub gvBatch_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvBatch.MouseDown
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Deposit Entry", New Object() {sender, e}, False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim pt As Point = gvBatch.GridControl.PointToClient(MousePosition)
            Dim info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = gvBatch.CalcHitInfo(pt)
            If info.InRow OrElse info.InRowCell Then
                ' A hit in a row with no column, such as the row indicator, has no Column and is
                ' handled like a non-Post click.
                Dim fieldName As String = If(info.Column IsNot Nothing, info.Column.FieldName, "")
                If fieldName <> "Post" Then
                    gvBatch.CloseEditor()
                    gvBatch.UpdateCurrentRow()
                    gvBatch.OptionsBehavior.Editable = False
                Else
                    gvBatch.OptionsBehavior.Editable = True
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub
    ''' <summary>
    ''' A double-click on a row goes through the Edit menu item's click, so it behaves exactly like
    ''' choosing Edit. Double-clicks on headers or empty space are ignored.
    ''' </summary>
    Private Sub gvBatch_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvBatch.DoubleClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Deposit Entry", New Object() {sender, e}, False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim pt As Point = gvBatch.GridControl.PointToClient(MousePosition)
            Dim info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = gvBatch.CalcHitInfo(pt)
            If info.InRow OrElse info.InRowCell Then
                EditToolStripMenuItem.PerformClick()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub

#End Region

End Class
