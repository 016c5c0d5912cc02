' Drives the billing preview form's import list and its one-time billing record menu. The import
' links open a data mapper dialog to add, edit or build a one-time import, or delete a stored
' import definition through a stored procedure; holding Ctrl at click time picks multiple mode.
' The tree's context menu opens only on client and billing record nodes. Its one-time item shows a
' billing record dialog set up as a Load form, and on OK turns each item of the chosen billing
' record into a priced transaction record that is added to the record and raised to the grid
' through AddRow. Every method times itself with MethodTimeLogger and logs, then rethrows, any
' exception.
Imports Common_Objects
Imports AlmeVo

Partial Public Class frmBillingPreviewDX
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Import Operations"
    ''' <summary>
    ''' Opens the mapper for the selected import's ID, passing the form-level mbMultiple flag that
    ''' llEdit_Click sets just before the call. Nothing is refreshed after the dialog closes, and
    ''' nothing happens when no import is selected.
    ''' </summary>
    Private Sub EditImport()
        ' Each method here follows the same frame: Enter, a stopwatch, Fault and rethrow on error,
        ' and Log in Finally, so the elapsed time is logged even when the body throws.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AR.Billing Preview", False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try
            If clbImports.SelectedItem IsNot Nothing Then
                Dim iID As Integer = DirectCast(clbImports.SelectedItem, SharedObjects.ComboImportObj).ID
                Dim f As New DataImport.frmDataMapperBillingRecord(Globals.gCore, iID, mbMultiple)
                f.ShowDialog()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected import definition on the server first, and changes the list only when
    ''' that call reports success.
    ''' </summary>
    Private Sub DeleteImport()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AR.Billing Preview", False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try
            If clbImports.SelectedItem IsNot Nothing Then
                Dim iID As Integer = DirectCast(clbImports.SelectedItem, SharedObjects.ComboImportObj).ID
                Dim sErr As String = ""

                ' The stored procedure gets the definition ID and the current user's RefID as two
                ' integer parameters.
                Dim alParms As New ArrayList
                Dim myParm As OleDb.OleDbParameter
                myParm = New OleDb.OleDbParameter
                myParm.OleDbType = OleDb.OleDbType.Integer
                myParm.ParameterName = "@ImportDefinitionID"
                myParm.Value = iID
                alParms.Add(myParm)
                myParm = New OleDb.OleDbParameter
                myParm.OleDbType = OleDb.OleDbType.Integer
                myParm.ParameterName = "@UserID"
                myParm.Value = SharedObjects.Globals.gUsr.RefID
                alParms.Add(myParm)

                Dim oParms() As System.Data.OleDb.OleDbParameter = alParms.ToArray(GetType(OleDb.OleDbParameter))

                ' On failure ExecuteSP fills sErr, which is shown to the user while the item stays
                ' in the list.
                If Globals.DT.ExecuteSP("DeleteImportProcess", oParms, sErr) Then
                    ' The item is unchecked before it is removed, so the uncheck is raised while
                    ' the item is still in the list. DoEvents lets pending window messages run
                    ' before the removal.
                    If clbImports.GetItemChecked(clbImports.SelectedIndex) Then
                        clbImports.SetItemChecked(clbImports.SelectedIndex, False)
                        Application.DoEvents()
                    End If
                    clbImports.Items.Remove(clbImports.SelectedItem)
                Else
                    MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Opens the one-time billing dialog for the selected tree node. Client nodes open it empty for
    ''' that client; a billing record node opens it preloaded with that record; any other node does
    ''' nothing.
    ''' </summary>
    Private Sub CreateOneTimeBillingRecordToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CreateOneTimeBillingRecordToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AR.Billing Preview", New Object() {sender, e}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try
            Dim [oN] As DevExpress.XtraTreeList.Nodes.TreeListNode = tvMain.SelectedNode
            Dim bNodeEnabled As Boolean = False
            Dim cClient As Client = Nothing
            If [oN] IsNot Nothing Then
                If TypeOf [oN].Tag Is DataItemObject Then
                    Dim dObj As DataItemObject = CType([oN].Tag, DataItemObject)
                    ' An association client node carries only a data row, so a Client object is
                    ' built from that row with the shared connection settings.
                    If dObj.DataItemType = DataItemObject.DataItemTypes.Client Then  'Client (association)
                        bNodeEnabled = True
                        cClient = New Client(dObj.MyDataRow, Globals.DT.ConnectionString, Globals.DT.URL,
                                                Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID, False)
                    End If
                ElseIf TypeOf [oN].Tag Is Client Then  'Client (investor)
                    ' An investor client node already carries the Client object, which is used as
                    ' it is.
                    bNodeEnabled = True
                    cClient = CType([oN].Tag, Client)
                ElseIf TypeOf [oN].Tag Is BillingRecord Then

                    'New code to call from billing record node
                    Dim bBillingRecord As BillingRecord = CType([oN].Tag, BillingRecord)
                    ' The billing record branch shows its own dialog and leaves bNodeEnabled
                    ' False, so the client block below is skipped and only one dialog ever opens.
                    Dim fBR As New frmBillingRecord
                    ' A billing record node sits under its client's node, which holds the client's row.
                    cClient = New Client(CType([oN].ParentNode.Tag, DataItemObject).MyDataRow, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID, False)

                    'Fake out frmBR when calling from one time preview
                    fBR.pnlBR1.Enabled = False  'Billing Pmts.. (ok 2/20/13)
                    fBR.pnlBR2.Enabled = False  'Billing Recs.. (ok 2/20/13)
                    fBR.chkAppend.Enabled = False  'chkAppend (ok 2/20/13)
                    fBR.lblNPDLabel.Visible = False   'Next Posting Date
                    fBR.pnlPostingDate.Visible = True

                    ' Unlike the client path, this path explicitly enables the Load button and
                    ' clears the name, since the record loaded into the form would otherwise fill
                    ' it.
                    fBR.btnSave.Text = "Load"
                    fBR.btnSave.ImageIndex = 3
                    fBR.btnSave.Enabled = True
                    fBR.IsOneTime = True
                    fBR.txtName.Text = ""
                    fBR.txtName.Enabled = False

                    ' LoadForm runs after the controls are set up, with the node's billing record;
                    ' OK then builds the one-time transactions from what the dialog holds.
                    fBR.LoadForm(cClient, bBillingRecord, True)
                    If fBR.ShowDialog = DialogResult.OK Then
                        LoadOneTimeTransactionRecords(fBR, cClient)
                    End If
                End If

                ' The client path passes Nothing as the billing record, so the dialog starts with
                ' no record loaded.
                If bNodeEnabled Then
                    Dim fBR As New frmBillingRecord

                    'Fake out frmBR when calling from one time preview
                    fBR.pnlBR1.Enabled = False  'Billing Pmts.. (ok 2/20/13)
                    fBR.pnlBR2.Enabled = False  'Billing Recs.. (ok 2/20/13)
                    fBR.chkAppend.Enabled = False  'chkAppend (ok 2/20/13)
                    fBR.lblNPDLabel.Visible = False   'Next Posting Date
                    fBR.pnlPostingDate.Visible = True

                    fBR.btnSave.Text = "Load"
                    fBR.btnSave.ImageIndex = 3
                    fBR.IsOneTime = True
                    fBR.txtName.Enabled = False

                    fBR.LoadForm(cClient, Nothing, True)
                    If fBR.ShowDialog = DialogResult.OK Then
                        LoadOneTimeTransactionRecords(fBR, cClient)
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Builds one transaction record for each item of the dialog's billing record, copying the
    ''' client, cost center, posting code, account and date from the dialog. Each record is appended
    ''' to TransactionItems and raised through AddRow so the preview grid shows it.
    ''' </summary>
    Private Sub LoadOneTimeTransactionRecords(ByVal fBR As frmBillingRecord, ByRef c As Client)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AR.Billing Preview", New Object() {fBR, c}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try
            Dim bBillingRecord As BillingRecord = fBR.BillingRecord
            Dim bBTR As BillingTransactionRecord
            Dim xTag As BillingRecordTag
            Dim sErr As String = ""
            Dim sSQL As String
            Dim ds As New DataSet
            'SourceIDs used to "refresh" One Time Transactions from preview grid
            'Each of these are different "source"

            Dim iSourceID As Integer = -1 - arOneTimeSourceIDs.Count
            sSQL = ""
            arOneTimeSourceIDs.Add(iSourceID)

            ' The entered amount is read as a decimal with a default of 0, so a blank or
            ' non-numeric entry gives 0.
            Dim dTotalAmount As Decimal = xNullFunctions.decNull(xNullFunctions.decNull(fBR.txtAmount.Text, 0, True), 0, True)
            Dim iValue As Integer = 0
            Dim dAmountPerValue As Decimal
            ' Calculation type -2 splits the amount by square footage, so the total footage is
            ' fetched once before the loop. If that call fails, the error is shown and no records
            ' are built.
            If bBillingRecord.CalcType = -2 Then
                sSQL = "EXEC GetTotalSQFootage " & xNullFunctions.iNull(bBillingRecord.ClientID, 1, True) & ", " & xNullFunctions.iNull(bBillingRecord.BillingRecordID, 1, True)
                If Not Globals.DT.SelectScalarInteger(sSQL, iValue, sErr) Then
                    MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                'We have total amount and total value, get amount per value
                If iValue <> 0 Then
                    dAmountPerValue = dTotalAmount / iValue
                End If
            End If

            For i As Integer = 0 To bBillingRecord.Items.Count - 1
                bBTR = New BillingTransactionRecord(bBillingRecord.BillingRecordID)
                xTag = bBillingRecord.Items(i)

                Dim oPercentField As Common_Objects.BRPercentField

                ' The full entered amount is the default, which type 0 and any unmatched type
                ' (such as -4 or below -5) keep for every item.
                bBTR.Amount = dTotalAmount

                bBTR.ACH = fBR.chkACH.Checked

                Select Case bBillingRecord.CalcType
                    Case 0
                    Case -1
                        ' This splits the amount evenly and rounds to cents: 100 over 3 items
                        ' gives 33.33 each, so the records total 99.99.
                        bBTR.Amount = Math.Round(dTotalAmount / bBillingRecord.Items.Count, 2)
                    Case -2 'Cost Per SqFt (-2)
                        'calc based on value and SqFt
                        bBTR.Amount = dAmountPerValue * xNullFunctions.iNull(xTag.SQFT, 0, True)
                    Case -3, -5
                        ' These types use the billing record's own Amount times the item's
                        ' BillingValue, not the amount typed into the dialog.
                        bBTR.Amount = bBillingRecord.Amount * xNullFunctions.decNull(xTag.BillingValue, 0, True)
                    Case Is > 0 'One of many fields
                        ' A positive type names the item's percent field. The percent is turned
                        ' into a fraction rounded to 8 places, then the result is rounded to
                        ' cents: 1000 at 12.5 gives 125.00.
                        oPercentField = xTag.GetPercentField(bBillingRecord.CalcType)
                        bBTR.Amount = Math.Round(dTotalAmount * Math.Round(xNullFunctions.decNull(oPercentField.ParamValue, 0, True) / 100, 8), 2)
                    Case Else
                        'Should not get here...
                End Select

                bBTR.ARBasis = c.ARBasis
                bBTR.ClientCode = c.Code
                bBTR.ClientID = c.ClientID
                bBTR.ClientName = c.Name

                ' With no cost center selected, the record gets a blank name and ID 0.
                If fBR.cboCostCenters.SelectedItem IsNot Nothing Then
                    bBTR.CostCenter = CType(fBR.cboCostCenters.SelectedItem, ListItem).Text
                    bBTR.CostCenterID = CType(CType(fBR.cboCostCenters.SelectedItem, ListItem).Value, Integer)
                Else
                    bBTR.CostCenter = ""
                    bBTR.CostCenterID = 0
                End If

                bBTR.Description = fBR.txtDescription.Text
                bBTR.PostingCode = CType(fBR.cboPostingCodes.SelectedItem, CaliberData.PostingCode)
                ' The posting date is parsed from the label's text. If that text is not a valid
                ' date, the date picker's value is used instead.
                Try
                    bBTR.PostingDate = CDate(fBR.lblNextPostingDate.Text.ToString) 'Pre CaliberOne v3.7, was fBR.dtpPostingDate.Value.ToShortDateString
                Catch ex As Exception
                    bBTR.PostingDate = fBR.dtpPostingDate.Value.ToShortDateString
                End Try


                bBTR.RefNumber = fBR.txtRefNum.Text
                bBTR.Source = AlmeVo.Enums.TransactionSources.BillingRecordLocal
                bBTR.SourceID = iSourceID

                ' A transaction account must be selected; with none, this member access throws and
                ' the outer handler logs and rethrows, leaving any records already added for
                ' earlier items.
                bBTR.TAcctID = CType(fBR.cboTransactionAccounts.SelectedItem, Common_Objects.TransactionAccount).TAcctID
                bBTR.TAcctName = CType(fBR.cboTransactionAccounts.SelectedItem, Common_Objects.TransactionAccount).TAcctName

                bBTR.UnitID = xTag.UnitID

                ' Tables are cleared before each fill so table "O" holds only this unit's owner
                ' row.
                ds.Tables.Clear()

                sSQL = "EXEC GetOwnerAccountUnitByUnitID " & xNullFunctions.iNull(bBTR.UnitID, 1, True)
                Globals.DT.SelectFill(sSQL, "O", ds, sErr)
                ' Only the first returned row is used. If the unit has no row, the owner and unit
                ' account fields keep their defaults.
                For Each dRow As DataRow In ds.Tables("O").Rows
                    bBTR.OwnerID = xNullFunctions.sNull(dRow("OwnerID"), 0, True)
                    bBTR.OwnerName = xNullFunctions.sNull(dRow("OwnerName"), 0, True)
                    bBTR.UnitAccountID = xNullFunctions.iNull(dRow("UnitAccountID"), 0, True)
                    bBTR.UnitAccountNumber = xNullFunctions.sNull(dRow("UnitAccountNumber"), 0, True)
                    bBTR.UnitAddress = xNullFunctions.sNull(dRow("UnitAddress"), 0, True).Trim
                    Exit For
                Next


                'Add to billing record
                bBillingRecord.TransactionItems.Add(bBTR)

                'Now raise add to grid
                RaiseEvent AddRow(bBTR, True)
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Allows the context menu only on nodes the one-time billing item can act on.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip2.Opening
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AR.Billing Preview", New Object() {sender, e}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try
            Dim [oN] As DevExpress.XtraTreeList.Nodes.TreeListNode = tvMain.SelectedNode
            ' The menu is cancelled by default. It opens only for client or billing record nodes,
            ' the same node kinds that CreateOneTimeBillingRecord acts on.
            e.Cancel = True
            If [oN] IsNot Nothing Then
                If TypeOf [oN].Tag Is DataItemObject Then
                    Dim dObj As DataItemObject = CType([oN].Tag, DataItemObject)
                    If dObj.DataItemType = DataItemObject.DataItemTypes.Client Then
                        e.Cancel = False
                        Exit Sub
                    End If
                ElseIf TypeOf [oN].Tag Is Client Or TypeOf [oN].Tag Is Common_Objects.BillingRecord Then 'This is an investor
                    e.Cancel = False
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

#Region " Imports "

    ''' <summary>
    ''' Holding Ctrl while clicking sets the shared mbMultiple flag before CreateNewImport runs. The
    ''' flag is reset to False on every click, so an earlier Ctrl click does not carry over.
    ''' </summary>
    Private Sub llAdd_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llAdd.LinkClicked
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AR.Billing Preview", New Object() {sender, e}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try
            mbMultiple = False
            If Control.ModifierKeys = Keys.Control Then
                mbMultiple = True
            End If
            CreateNewImport()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Sets mbMultiple from the Ctrl key the same way, then EditImport passes it to the mapper.
    ''' </summary>
    Private Sub llEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llEdit.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AR.Billing Preview", New Object() {sender, e}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try
            mbMultiple = False
            If Control.ModifierKeys = Keys.Control Then
                mbMultiple = True
            End If
            EditImport()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Deletion goes straight to DeleteImport, which does nothing when no import is selected.
    ''' </summary>
    Private Sub llDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llDelete.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AR.Billing Preview", New Object() {sender, e}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try
            DeleteImport()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Builds an import definition that lives only in the list. The multiple flag stays local, so
    ''' mbMultiple is left unchanged.
    ''' </summary>
    Private Sub llOnce_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llOnce.LinkClicked
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AR.Billing Preview", New Object() {sender, e}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try
            Dim bMultiple As Boolean = False
            If Control.ModifierKeys = Keys.Control Then
                bMultiple = True
            End If

            Dim f As New DataImport.frmDataMapperBillingRecord(Globals.gCore, True, bMultiple)
            Dim oDef As DataImport.ImportDefinition
            Dim oimp As SharedObjects.ComboImportObj

            If f.ShowDialog = DialogResult.OK Then
                oDef = f.ImportDef
                ' The list entry gets ID 0 and carries the definition itself in ObjectTag instead
                ' of a stored definition ID.
                oimp = New SharedObjects.ComboImportObj(0, oDef.ImportDefinitionName)
                oimp.ObjectTag = oDef
                clbImports.Items.Add(oimp)
                ' The new entry is added already checked, found again by IndexOf.
                clbImports.SetItemChecked(clbImports.Items.IndexOf(oimp), True)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub
#End Region
End Class
