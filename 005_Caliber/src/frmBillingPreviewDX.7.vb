' Controls which columns the billing preview grid dgMain shows, in what order and at what font
' size. The column list arColumns holds ListItem entries, where Text is the label, Tag is the grid
' column name and Value is the visibility. LoadSettings fills arColumns from the user's
' billingpreview.ini, or from a built-in default list, and then applies order and visibility to
' the grid through GetColumn. SetListItemValue changes one entry by its label. pbConfigure_Click
' hands arColumns to the configuration dialog, applies the user's choices to the grid, and
' rebuilds arColumns in the grid's new display order. Two helpers move grid work from other
' threads onto the UI thread, and each method logs entry, elapsed time and faults under
' "AR.Billing Preview".
Imports System.Reflection

Imports ControlsLib.ControlExtensions
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports AlmeVo.xNullFunctions

Partial Public Class frmBillingPreviewDX
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Vars"

    ' Global variables for this billing preview

#End Region

#Region "Controls"

#End Region

#Region "Methods"

    Private Sub LoadSettings()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Billing Preview", False)

        ' Elapsed time is logged in Finally, so it is recorded even when the body throws.
        ' Exceptions are logged by Fault and rethrown with Throw, which keeps the original stack
        ' trace.
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' Becomes True only when Group Name/Group Code are already handled, either by a
            ' ShowGroup flag or by the default list. Otherwise hidden group entries are appended
            ' after the file is read.
            Dim groupCount As Boolean = False

            ' Cleared first so that a second call rebuilds the list instead of adding duplicates.
            arColumns.Clear()

            If IO.File.Exists(Globals.gUserSettingsPath & "billingpreview.ini") Then

                Dim tmpStr As String = ""
                Dim strTmp() As String
                Dim v() As String
                Dim liTmp As Common_Objects.ListItem
                Dim args() As String
                Dim srIniFile As New System.IO.StreamReader(Globals.gUserSettingsPath & "billingpreview.ini")
                ' Once set by a ShowClientName line it stays True, so every later line, including
                ' that one, is treated as a flag rather than a column entry.
                Dim bCustomCCMatrixColumns As Boolean = False
                ' Tracks whether a colUnitNumber column line was read, so that at most one Unit
                ' Number entry is added before the flags are applied.
                Dim bAddedUnitNumber As Boolean = False

                Do
                    Dim nCount As Integer = 0
                    ' ReadLine returns Nothing at end of file, and VB compares Nothing equal to
                    ' "". The loop therefore stops at end of file or at the first blank line, and
                    ' any lines after a blank line are ignored.
                    tmpStr = srIniFile.ReadLine()
                    If tmpStr <> "" Then
                        If tmpStr.StartsWith("ShowClientName=") Then
                            bCustomCCMatrixColumns = True
                        End If
                        nCount += 1
                        If Not bCustomCCMatrixColumns Then
                            liTmp = New Common_Objects.ListItem
                            ' "colOwner=Owner:…" gives Tag "colOwner" and Text "Owner". Only the
                            ' text before the first ":" becomes the label. A line without "="
                            ' makes strTmp(1) throw, and the outer handler logs and rethrows that
                            ' exception.
                            strTmp = tmpStr.Split("=")
                            v = strTmp(1).Split(":")
                            If strTmp(0) = "colUnitNumber" Then
                                bAddedUnitNumber = True
                            End If
                            liTmp.Text = v(0)
                            ' Every column named in the leading section starts out visible.
                            liTmp.Value = True
                            liTmp.Tag = strTmp(0)
                            If liTmp.Tag = colAddToDeposit.Name Then
                                If Globals.gDepositSettings.UseDepositSlips Then
                                End If
                            End If
                            arColumns.Add(liTmp)
                        Else
                            ' Adds a hidden Unit Number entry so that a later ShowUnitNumber flag
                            ' has an entry to change. A file that already lists colUnitNumber
                            ' skips this step.
                            If Not bAddedUnitNumber Then
                                liTmp = New Common_Objects.ListItem
                                liTmp.Text = "Unit Number"
                                liTmp.Value = False
                                liTmp.Tag = "colUnitNumber"
                                arColumns.Add(liTmp)
                                bAddedUnitNumber = True
                            End If
                            ' args(1) is the flag text after "=". bNull converts it to Boolean and
                            ' SetListItemValue applies it to the entry with the matching label.
                            args = tmpStr.Split("=")
                            If tmpStr.StartsWith("ShowClientName=") Then
                                SetListItemValue("Client Name", bNull(args(1)))
                            End If
                            If tmpStr.StartsWith("ShowClientCode=") Then
                                SetListItemValue("Client Code", bNull(args(1)))
                            End If
                            If tmpStr.StartsWith("ShowAccountNum=") Then
                                SetListItemValue("Account #", bNull(args(1)))
                            End If
                            If tmpStr.StartsWith("ShowOwner=") Then
                                SetListItemValue("Owner", bNull(args(1)))
                            End If
                            If tmpStr.StartsWith("ShowUnitNumber=") Then
                                SetListItemValue("Unit Number", bNull(args(1)))
                            End If
                            If tmpStr.StartsWith("ShowAddress=") Then
                                SetListItemValue("Address", bNull(args(1)))
                            End If
                            If tmpStr.StartsWith("ShowCostCenter=") Then
                                SetListItemValue("Cost Center", bNull(args(1)))
                            End If
                            If tmpStr.StartsWith("ShowRefNum=") Then
                                SetListItemValue("Ref #", bNull(args(1)))
                            End If
                            If tmpStr.StartsWith("ShowACH=") Then
                                SetListItemValue("ACH", bNull(args(1)))
                            End If
                            If tmpStr.StartsWith("ShowDeposit=") Then
                                ' The saved Deposit flag is honoured only when deposit slips are
                                ' in use. Otherwise the entry is forced to False.
                                SetListItemValue("Deposit", CBool(IIf(Globals.gDepositSettings.UseDepositSlips, bNull(args(1)), False)))
                            End If
                            If tmpStr.StartsWith("ShowPaymentType=") Then
                                ' Payment Type is always made visible, whatever value the line
                                ' carries.
                                SetListItemValue("Payment Type", True)
                            End If
                            If tmpStr.StartsWith("FontSize=") Then
                                ' The size goes through iNull before CSng, so "FontSize=10" gives
                                ' a 10-point regular font in the grid's current font family.
                                dgMain.Font = New System.Drawing.Font(dgMain.Font.FontFamily, CSng(iNull(args(1))), FontStyle.Regular)
                            End If
                            If tmpStr.StartsWith("ShowGroupName=") Then
                                SetListItemValue("Group Name", bNull(args(1)))
                                ' Marks the group entries as handled, so the hidden group entries
                                ' below are not appended.
                                groupCount = True
                            End If
                            If tmpStr.StartsWith("ShowGroupCode=") Then
                                SetListItemValue("Group Code", bNull(args(1)))
                                groupCount = True
                            End If
                        End If
                    End If
                Loop Until tmpStr = ""
                srIniFile.Close()

            Else
                ' 6/3/10 - Change to have defined label for config screen
                ' Delete the type (banded/regular) since it is meaningless now
                Dim bUseDepositSlips As Boolean = Globals.gDepositSettings.UseDepositSlips ' used to determine wheter to display 
                ' The default list already includes both group entries, hidden, so nothing is
                ' appended afterwards.
                groupCount = True
                Dim liTmp As Common_Objects.ListItem
                liTmp = New Common_Objects.ListItem
                liTmp.Text = "Posting Date"
                liTmp.Value = True
                liTmp.Tag = "colPostingDate"
                arColumns.Add(liTmp)
                liTmp = New Common_Objects.ListItem
                liTmp.Text = "Client Name"
                liTmp.Value = True
                liTmp.Tag = "colClientName"
                arColumns.Add(liTmp)
                liTmp = New Common_Objects.ListItem
                liTmp.Text = "Client Code"
                liTmp.Value = True
                liTmp.Tag = "colClientCode"
                arColumns.Add(liTmp)
                liTmp = New Common_Objects.ListItem
                liTmp.Text = "Group Name"
                liTmp.Value = False ' this way he has to configure to get them 
                liTmp.Tag = "colGroup"
                arColumns.Add(liTmp)
                liTmp = New Common_Objects.ListItem
                liTmp.Text = "Group Code"
                liTmp.Value = False
                liTmp.Tag = "colGroupCode"
                arColumns.Add(liTmp)
                liTmp = New Common_Objects.ListItem
                liTmp.Text = "Account #"
                liTmp.Value = True
                liTmp.Tag = "colAccount"
                arColumns.Add(liTmp)
                liTmp = New Common_Objects.ListItem
                liTmp.Text = "Owner"
                liTmp.Value = True
                liTmp.Tag = "colOwner"
                arColumns.Add(liTmp)
                liTmp = New Common_Objects.ListItem
                liTmp.Text = "Unit Number"
                liTmp.Value = True
                liTmp.Tag = "colUnitNumber"
                arColumns.Add(liTmp)
                liTmp = New Common_Objects.ListItem
                liTmp.Text = "Address"
                liTmp.Value = True
                liTmp.Tag = "colAddress"
                arColumns.Add(liTmp)
                liTmp = New Common_Objects.ListItem
                liTmp.Text = "Transaction Account"
                liTmp.Value = True
                liTmp.Tag = "colTransAccount"
                arColumns.Add(liTmp)
                liTmp = New Common_Objects.ListItem
                liTmp.Text = "Posting Code"
                liTmp.Value = True
                liTmp.Tag = "colPostingCode"
                arColumns.Add(liTmp)
                liTmp = New Common_Objects.ListItem
                liTmp.Text = "Cost Center"
                liTmp.Value = True
                liTmp.Tag = "colCostCenter"
                arColumns.Add(liTmp)
                liTmp = New Common_Objects.ListItem
                liTmp.Text = "Description"
                liTmp.Value = True
                liTmp.Tag = "colDescription"
                arColumns.Add(liTmp)
                liTmp = New Common_Objects.ListItem
                liTmp.Text = "Ref #"
                liTmp.Value = True
                liTmp.Tag = "colRefNumber"
                arColumns.Add(liTmp)
                liTmp = New Common_Objects.ListItem
                liTmp.Text = "Amount"
                liTmp.Value = True
                liTmp.Tag = "colAmount"
                arColumns.Add(liTmp)
                liTmp = New Common_Objects.ListItem
                liTmp.Text = "ACH"
                liTmp.Value = True
                liTmp.Tag = "colACH"
                arColumns.Add(liTmp)
                ' The Deposit entry exists only when deposit slips are used, and in that case its
                ' Value is always True.
                If Globals.gDepositSettings.UseDepositSlips Then
                    liTmp = New Common_Objects.ListItem
                    liTmp.Text = "Deposit"
                    liTmp.Value = Globals.gDepositSettings.UseDepositSlips
                    liTmp.Tag = "colAddToDeposit"
                    arColumns.Add(liTmp)
                End If
            End If
            ' END 6/3/10 - Change to have defined label for config screen
            If Not groupCount Then
                ' Ensures arColumns holds Group Name and Group Code entries, both hidden, at the
                ' end of the list.
                Dim liTmp As Common_Objects.ListItem
                liTmp = New Common_Objects.ListItem
                liTmp.Text = "Group Name"
                liTmp.Value = False
                liTmp.Tag = "colGroup"
                arColumns.Add(liTmp)
                liTmp = New Common_Objects.ListItem
                liTmp.Text = "Group Code"
                liTmp.Value = False
                liTmp.Tag = "colGroupCode"
                arColumns.Add(liTmp)
            End If
            Dim dgCol As DataGridViewColumn
            ' Applies list position to display order. Entries whose Tag names no grid column are
            ' skipped but stay in arColumns.
            For i As Integer = 0 To arColumns.Count - 1
                dgCol = GetColumn(arColumns.Item(i))
                If dgCol IsNot Nothing Then
                    Try
                        ' Display index 0 is never assigned here, so entry i goes to slot i+1,
                        ' clamped to the last slot. With 18 grid columns, entry 0 goes to 1, and
                        ' entry 17 also goes to 17 because 18 is not less than 18.
                        If i + 1 < dgMain.Columns.Count Then
                            dgCol.DisplayIndex = i + 1
                        Else
                            dgCol.DisplayIndex = dgMain.Columns.Count - 1
                        End If
                    Catch ex As Exception
                        ' If setting the index throws, the column is moved to the last slot
                        ' instead.
                        dgCol.DisplayIndex = dgMain.Columns.Count - 1
                    End Try
                    ' Visibility comes straight from the entry's Value.
                    dgCol.Visible = CType(arColumns.Item(i), Common_Objects.ListItem).Value
                End If
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the configuration dialog over arColumns. On OK it reorders and shows or hides grid
    ''' columns, may force the cost center column on, applies the chosen font size, and rebuilds
    ''' arColumns from the grid.
    ''' </summary>
    Private Sub pbConfigure_Click(sender As System.Object, e As System.EventArgs) Handles pbConfigure.Click
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Billing Preview", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' The dialog receives the current arColumns. Its font box is seeded with the grid's
            ' current size so that OK without changes keeps the size.
            Dim frmBillPrev As New frmBillingPreviewConfiguration(arColumns, frmBillingPreviewConfiguration.BillingConfigType.Preview)
            frmBillPrev.nudFont.Value = dgMain.Font.Size

            If frmBillPrev.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Walks the fields in the order the dialog lists them, which becomes the new
                ' display order.
                For i As Integer = 0 To frmBillPrev.lstFields.Items.Count - 1
                    Dim dgCol As DataGridViewColumn = GetColumn(CType(frmBillPrev.lstFields.Items(i), Common_Objects.ListItem))
                    If dgCol IsNot Nothing Then
                        ' This bound is stricter than the one in LoadSettings, and there is no
                        ' clamp. With 18 columns, field 16 would need slot 17, which is not less
                        ' than 17, so that column keeps its old display index.
                        If i + 1 < dgMain.Columns.Count - 1 Then
                            dgCol.DisplayIndex = i + 1
                        End If

                        ' Visibility is chosen by label from the dialog's properties. Any label
                        ' not listed, such as Posting Date, Amount or Deposit, is always shown.
                        Select Case CType(frmBillPrev.lstFields.Items(i), Common_Objects.ListItem).Text
                            Case "Client Name"
                                dgCol.Visible = frmBillPrev.ClientName
                            Case "Client Code"
                                dgCol.Visible = frmBillPrev.ClientCode
                            Case "Account #"
                                dgCol.Visible = frmBillPrev.AccountNumber
                            Case "Owner"
                                dgCol.Visible = frmBillPrev.ShowOwner
                            Case "Address"
                                dgCol.Visible = frmBillPrev.Address
                            Case "Unit Number"
                                dgCol.Visible = frmBillPrev.UnitNumber
                            Case "Cost Center"
                                dgCol.Visible = frmBillPrev.CostCenter
                            Case "Ref #"
                                dgCol.Visible = frmBillPrev.ReferenceNumber
                            Case "ACH"
                                dgCol.Visible = frmBillPrev.ACH
                            Case "Group Code"
                                dgCol.Visible = frmBillPrev.GroupCode
                            Case "Group Name"
                                dgCol.Visible = frmBillPrev.GroupName
                            Case "Payment Type"
                                dgCol.Visible = True
                            Case Else
                                dgCol.Visible = True
                        End Select
                    End If
                Next

                'show cost center column for preview
                If Not dgMain.Columns.Item(colCostCenter.Index).Visible Then
                    ' Runs only when cost center is hidden. The column is turned back on as soon
                    ' as any row belongs to a client whose settings force cost centers.
                    For Each dgRow As DataGridViewRow In dgMain.Rows
                        ' A row that fails here, for example because its client cell is not a
                        ' combo box cell, is skipped silently.
                        Try
                            ' Stays 0 when neither client column is visible, so the first client
                            ' in arClients is checked for that row.
                            Dim clientIndex As Integer = 0
                            If colClientName.Visible Then
                                ' The position of the cell's value among the combo items is used
                                ' as an index into arClients, so the two lists must be in the same
                                ' order. A value not found gives -1.
                                clientIndex = CType(dgRow.Cells.Item(colClientName.Index), DataGridViewComboBoxCell).Items.IndexOf(dgRow.Cells.Item(colClientName.Index).Value)
                            ElseIf colClientCode.Visible Then
                                clientIndex = CType(dgRow.Cells.Item(colClientCode.Index), DataGridViewComboBoxCell).Items.IndexOf(dgRow.Cells.Item(colClientCode.Index).Value)
                            End If
                            Dim cltClient As Common_Objects.Client = Nothing
                            ' An index of -1 leaves cltClient as Nothing, so that row cannot force
                            ' the column.
                            If clientIndex >= 0 Then cltClient = CType(arClients.Item(clientIndex), Common_Objects.Client)
                            If cltClient IsNot Nothing Then
                                If SharedObjects.Globals.CCSettings.ForceCostCenters(cltClient.ClientID) Then
                                    dgMain.Columns.Item(colCostCenter.Index).Visible = True
                                    ' One forcing client is enough, so the scan stops there.
                                    Exit For
                                End If
                            End If
                        Catch
                        End Try
                    Next
                End If

                ' Apply the newly sized text to the datagridview.
                dgMain.Font = New System.Drawing.Font(dgMain.Font.FontFamily, Convert.ToSingle(frmBillPrev.nudFont.Value), FontStyle.Regular)
                ' Rebuilds arColumns so that its order matches the grid's display order after the
                ' changes above.
                Dim newArColumns As New ArrayList
                ' Loop thru the dg.columns & save them off one at a time
                For z As Integer = 0 To dgMain.Columns.Count - 1
                    ' For display slot z, finds the grid column currently at that index. If no
                    ' column has that index, the slot is skipped.
                    Dim savedDGC As DataGridViewColumn = Nothing
                    For Each dg As DataGridViewColumn In dgMain.Columns
                        If dg.DisplayIndex = z Then
                            savedDGC = dg
                            Exit For
                        End If
                    Next
                    ' Now that we have the dg col find the properly index arColumn & set the value to true.  Once found, remove from arColumns
                    If savedDGC IsNot Nothing Then
                        For Each arCol As Common_Objects.ListItem In arColumns
                            ' Entries are matched to grid columns by Tag equal to the column Name.
                            If arCol.Tag = savedDGC.Name.ToString Then
                                arCol.Value = True
                                ' Removing from arColumns inside its own For Each works only
                                ' because Exit For follows at once, before the enumerator
                                ' advances.
                                arColumns.Remove(arCol)
                                newArColumns.Add(arCol)
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' Now add the remaining ar cols to newArColumns (all should be false)
                For Each arCol As Common_Objects.ListItem In arColumns
                    ' Entries that matched no grid column are marked False and appended in their
                    ' previous relative order.
                    arCol.Value = False
                    newArColumns.Add(arCol)
                Next
                ' Reset the global arColumns
                arColumns = newArColumns
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Sets Value on the first entry whose Text equals liText exactly, for example "Account #".
    ''' When nothing matches, the call does nothing.
    ''' </summary>
    Private Sub SetListItemValue(liText As String, liValue As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Billing Preview", New Object() {liText, liValue}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            For Each li As Common_Objects.ListItem In arColumns
                If li.Text = liText Then
                    li.Value = liValue
                    Exit For
                End If
            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Linear search of dgMain.Columns for a Name equal to the entry's Tag. Returns Nothing when no
    ''' column matches. A Tag of Nothing throws on ToString, and that exception is logged and
    ''' rethrown.
    ''' </summary>
    Private Function GetColumn(li As Common_Objects.ListItem) As DataGridViewColumn
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Billing Preview", New Object() {li}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            For Each dgCol As DataGridViewColumn In dgMain.Columns
                If dgCol.Name = li.Tag.ToString Then
                    Return dgCol
                End If
            Next
            Return Nothing

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Function

    ' Need this method to support reentrant calls with multi-threading
    Private Sub SortDG_THREADSAFE(clientindex As Integer, pcindex As Integer, groupindex As Integer)
        ' When called off the UI thread, the same arguments are passed back through Me.Invoke.
        ' Invoke blocks the calling thread until the UI thread has run the delegate.
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Billing Preview", New Object() {clientindex, pcindex, groupindex}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If dgMain.InvokeRequired Then
                Dim d As New DEL_SortDG(AddressOf SortDG_THREADSAFE)
                Me.Invoke(d, New Object() {clientindex, pcindex, groupindex})
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ' Need this method to support reentrant calls with multi-threading
    Private Sub CreateCells_THREADSAFE(dg As ControlsLib.DJDataGridView, ByVal dgr As ControlsLib.DJDataGridViewRow, obj() As Object)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Billing Preview", New Object() {dg, dgr, obj}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' On a worker thread the call is re-entered on the UI thread through Invoke. On that
            ' second call InvokeRequired is False, so the Else branch runs there.
            If dg.InvokeRequired Then
                Dim d As New DEL_CreateCells(AddressOf CreateCells_THREADSAFE)
                Me.Invoke(d, New Object() {dg, dgr, obj})
            Else
                ' Builds the row's cells from the dg's column templates and fills them from obj in
                ' column order. This runs only on the UI thread.
                dgr.CreateCells(dg, obj)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

#End Region

End Class
