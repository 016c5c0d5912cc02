' Backs the unit details user control with its event handlers and its rental management fee grid.
' Document events from uDocs either open a note in uNotes or save gCore.CurrentUnit and reload the
' documents. The rental properties box trims and caps the identifier at 20 characters and writes
' it, with the rent and minimum, through the SaveRentalUnitProperties procedure. The fee grid is
' filled by LoadRentalMgmtFees, which must run before New, Edit or View, because they pass
' mDSRFT's "RFT" fee-type table to frmRentalMgmtFees. Every method logs entry and elapsed time,
' logs any fault and rethrows it.
#Region "Imports"
Imports System.Data.OleDb
Imports System.Reflection
Imports Caliber.Common_Objects
Imports ControlsLib
Imports CommonClasses
Imports Common_Objects
Imports SharedObjects.Globals
Imports AlmeVo
Imports Notes
Imports Serilog
#End Region

Partial Public Class frmUnitDetailsNew
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Signature for handlers that receive a Unit instance.
    ''' </summary>
    Public Delegate Sub UnitUpdatedEventHandler(ByVal u As Common_Objects.Unit)


#Region "Event Handlers"

    Private Sub uDocs_DisplayNote(ByVal NoteID As Integer, ByVal srcType As AlmeVo.Enums.NoteTypes) Handles uDocs.DisplayNote
        ' Shared logging pattern: Enter records the method, area and arguments, Fault logs an
        ' exception before rethrowing it so callers still see it, and the Finally block logs
        ' elapsed milliseconds whether or not the body failed.
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Account Dashboard.Unit Details", New Object() {NoteID, srcType}, False)
        Dim sw = Stopwatch.StartNew()
        Try

            ' The notes control opens the requested note, with the form-level bIsReadOnly flag
            ' deciding whether it can be edited; srcType reaches only the log.
            uNotes.SelectNote(NoteID, bIsReadOnly)

        Catch e As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), e)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub


    Private Sub uDocs_ForceSave(ByRef doc As Document) Handles uDocs.ForceSave
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Account Dashboard.Unit Details", New Object() {doc}, False)
        Dim sw = Stopwatch.StartNew()
        Try

            Dim sErrorString As String = ""

            ' Persists the current unit before the documents are reloaded, so the list rebuilt
            ' below reflects what was just saved.
            gCore.CurrentUnit.Save(sErrorString)

            ' Rebuilds the documents view after the save so it shows the persisted state of the
            ' unit.
            LoadDocuments()

        Catch e As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), e)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub


    Private Sub frmUnitDetailsNew_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Account Dashboard.Unit Details", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Repaints the gradient background over the whole client area on each Paint event.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

    Private Sub txtRentalUnitIdentifier_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRentalUnitIdentifier.KeyPress
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Account Dashboard.Unit Details", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Caps typing at 20 characters, the same length given to the @RentalUnitIdentifier
            ' VarChar parameter on save. Example: with 20 characters and nothing selected, typing
            ' "A" sets Handled so the key is dropped, while Backspace, a control character, still
            ' passes. With text selected the key is allowed, since it replaces the selection.
            If txtRentalUnitIdentifier.Text.Count >= 20 AndAlso txtRentalUnitIdentifier.SelectedText.Length = 0 AndAlso Not Char.IsControl(e.KeyChar) Then e.Handled = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

    Private Sub btnRentalPropertiesSave_Click(sender As Object, e As EventArgs) Handles btnRentalPropertiesSave.Click
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Account Dashboard.Unit Details", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Trimming here means the saved identifier and the copy written back to the unit have
            ' no surrounding spaces.
            Dim rentalUnitIdentifier As String = txtRentalUnitIdentifier.Text.Trim()
            ' Both amounts are read from the text boxes as Decimal through decNull before being
            ' sent as Decimal parameters.
            Dim rentalAmount As Decimal = xNullFunctions.decNull(txtMonthlyRent.Text)
            Dim rentalMinimum As Decimal = xNullFunctions.decNull(txtRentalOwnerMinimum.Text)

            ' Build parameters for the SP
            Dim Parameters As OleDbParameter() = (New ArrayList From
                {
                    BuildParam(OleDbType.Integer, gCore.CurrentUnit.UnitID, "@UnitID", ParameterDirection.Input),
                    BuildParam(OleDbType.VarChar, rentalUnitIdentifier, "@RentalUnitIdentifier", ParameterDirection.Input, 20),
                    BuildParam(OleDbType.Decimal, rentalAmount, "@RentalAmount", ParameterDirection.Input),
                    BuildParam(OleDbType.Decimal, rentalMinimum, "@RentalMinimum", ParameterDirection.Input),
                    BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input)
                }).ToArray(GetType(OleDbParameter))

            Dim errorString As String = ""

            ' On failure the procedure's error text is shown and the method returns before the
            ' in-memory unit is touched, so the local values stay as they were.
            If Not DT.ExecuteSP("[SaveRentalUnitProperties]", Parameters, errorString) Then
                MsgBox(errorString, MsgBoxStyle.Information, gBrandName)
                Return
            End If

            ' Update local object after save
            If gCore.CurrentUnit IsNot Nothing Then
                ' The local unit is updated only after a successful save, keeping the in-memory
                ' object in step with the database without reloading it.
                gCore.CurrentUnit.RentalAmount = rentalAmount
                gCore.CurrentUnit.RentalMinimum = rentalMinimum
                gCore.CurrentUnit.RentalUnitIdentifier = rentalUnitIdentifier
            End If

            MsgBox("Rental Properties Saved", MsgBoxStyle.Information, gBrandName)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub


#End Region

#Region "Rental Mgmt Fees..."

    Private Sub tsbNew_Click(sender As Object, e As EventArgs) Handles tsbNew.Click
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Account Dashboard.Unit Details", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' A new fee is tied to the current unit's ID and offered the fee types loaded into
            ' mDSRFT by LoadRentalMgmtFees.
            Dim frm = New frmRentalMgmtFees(gCore.CurrentUnit.UnitID, mDSRFT.Tables("RFT"))

            If frm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim rmf As RentalMgmtFee = frm.RentalMgmtFee
                Dim errorString As String = ""
                ' A fee is saved only when the dialog returns OK; if Save fails, the error is
                ' shown and the grid is left unchanged.
                If Not rmf.Save(errorString) Then
                    MsgBox(errorString, MsgBoxStyle.Information, gBrandName)
                    Exit Sub
                End If
                ' The index of -1 is passed for a newly created fee; the edit path passes the old
                ' row position instead.
                AddRentalFeeToGrid(rmf, -1)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

    Private Sub LoadRentalMgmtFees()
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Account Dashboard.Unit Details", False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim sErrorString As String = ""
            Dim sSQL As String = ""

            ' Clearing the grid first stops a reload from showing each fee twice.
            dgFees.ClearDG()

            ' fills the data set with a list of the possible fee types.
            mDSRFT = New DataSet

            sSQL = "EXEC [LoadSystemRentalFeeTypes]"

            ' A failure loading fee types is reported but does not stop the method; the unit's
            ' fees are still loaded.
            If Not DT.SelectFill(sSQL, "RFT", mDSRFT, sErrorString) Then
                MsgBox(sErrorString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, gBrandName)
            End If

            Dim Parameters As OleDbParameter() = (New ArrayList From
                                        {
                                            BuildParam(OleDbType.Integer, gCore.CurrentUnit.UnitID, "@UnitID", ParameterDirection.Input)
                                        }).ToArray(GetType(OleDbParameter))
            Dim DS As DataSet = New DataSet

            ' A failure loading the unit's fees is reported and ends the method before the grid
            ' properties are reapplied.
            If Not DT.ExecuteSPFill("LoadRentalMgmtFees", Parameters, "Fees", DS, sErrorString) Then
                MsgBox(sErrorString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, gBrandName)
                Exit Sub
            End If

            For Each dr As DataRow In DS.Tables("Fees").Rows
                ' Each result row is wrapped in a RentalMgmtFee object.
                AddRentalFeeToGrid(New RentalMgmtFee(dr), -1)
            Next


            dgFees.SetProperties()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a grid row for a fee, with cells from BuildFeeRow, and keeps the fee object in the
    ''' row's Tag.
    ''' </summary>
    Private Sub AddRentalFeeToGrid(rmf As RentalMgmtFee, index As Integer)
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Account Dashboard.Unit Details", New Object() {rmf, index}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim newDgr = New DJDataGridViewRow
            ' CreateCells matches the values to dgFees columns by position, so BuildFeeRow's order
            ' decides which column shows what.
            newDgr.CreateCells(dgFees, BuildFeeRow(rmf))

            ' The Tag holds the RentalMgmtFee itself; Edit, Delete and View cast it back from the
            ' selected row rather than reading cell text.
            newDgr.Tag = rmf
            dgFees.SetProperties()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

    Private Function BuildFeeRow(rmf As RentalMgmtFee) As Object()
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Account Dashboard.Unit Details", New Object() {rmf}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Returns two display values in column order: the fee type's friendly name, then the
            ' formatted amount.
            Return (New ArrayList From
                {
                   rmf.FriendlyFeeTypeName,
                   rmf.GetFriendlyAmountString
                   }).ToArray(GetType(Object))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Function


    Private Sub tsbEdit_Click(sender As Object, e As EventArgs) Handles tsbEdit.Click
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Account Dashboard.Unit Details", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            If dgFees.SelectedRows.Count > 0 Then
                ' Only the first selected row is used, even when more than one is selected.
                Dim fee As RentalMgmtFee = CType(dgFees.SelectedRows(0).Tag, RentalMgmtFee)
                ' The third argument False opens the dialog in editable mode; View passes True.
                Dim frm = New frmRentalMgmtFees(fee, mDSRFT.Tables("RFT"), False)

                If frm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Dim errorString As String = ""
                    ' The dialog's RentalMgmtFee replaces the local reference, so the saved and
                    ' re-added object is the edited one.
                    fee = frm.RentalMgmtFee()
                    If Not fee.Save(errorString) Then
                        MsgBox(errorString, MsgBoxStyle.Information, gBrandName)
                        Exit Sub
                    End If

                    ' The row position is read before RemoveRow, since removal changes the
                    ' selection and SelectedRows(0) would no longer point to the old row.
                    Dim index = dgFees.SelectedRows(0).Index
                    dgFees.RemoveRow(dgFees.SelectedRows(0))
                    AddRentalFeeToGrid(fee, index)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

    Private Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Account Dashboard.Unit Details", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            If dgFees.SelectedRows.Count > 0 Then
                Dim fee As RentalMgmtFee = CType(dgFees.SelectedRows(0).Tag, RentalMgmtFee)

                ' Only a No answer cancels; with a Yes/No box, Yes is the only other result, so it
                ' goes ahead with the delete.
                If MsgBox("Are you sure that you wish to permanently delete this item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") <> MsgBoxResult.No Then
                    ' Deletion is saved as a flag through the fee's normal Save call rather than
                    ' as a separate delete.
                    fee.IsDeleted = True
                    Dim errorString As String = ""
                    If Not fee.Save(errorString) Then
                        ' The flag is reset on failure, so the fee object still held in the row's
                        ' Tag matches the row that stays in the grid.
                        fee.IsDeleted = False
                        MsgBox(errorString, MsgBoxStyle.Information, gBrandName)
                        Exit Sub
                    End If

                    Dim index = dgFees.SelectedRows(0).Index
                    ' The row is removed only after the flagged save succeeds.
                    dgFees.RemoveRow(dgFees.SelectedRows(0))
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub


    Private Sub tsbView_Click(sender As Object, e As EventArgs) Handles tsbView.Click
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Account Dashboard.Unit Details", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            If dgFees.SelectedRows.Count > 0 Then
                Dim fee As RentalMgmtFee = CType(dgFees.SelectedRows(0).Tag, RentalMgmtFee)
                ' True opens the dialog as view only; its result is ignored and nothing is saved.
                Dim frm = New frmRentalMgmtFees(fee, mDSRFT.Tables("RFT"), True)

                frm.ShowDialog()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

    Private Sub dgFees_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgFees.CellDoubleClick
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Account Dashboard.Unit Details", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' A double-click follows the Edit button's path, including its check that a row is
            ' selected.
            tsbEdit.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

    Private Sub dgFees_SelectionChanged(sender As Object, e As EventArgs) Handles dgFees.SelectionChanged
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Account Dashboard.Unit Details", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' The View, Edit and Delete buttons are enabled only while a row is selected; each
            ' handler also checks SelectedRows itself before reading row 0.
            If dgFees.SelectedRows.Count > 0 Then
                tsbView.Enabled = True
                tsbEdit.Enabled = True
                tsbDelete.Enabled = True
            Else
                tsbView.Enabled = False
                tsbEdit.Enabled = False
                tsbDelete.Enabled = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

#End Region


End Class
