' Manages vendor selection, grid column setup and the swappable order of the client and vendor
' pickers on the vendor credit form. Leaving a vendor box whose text matches no list entry looks
' up vendors by that name for the current client, and clears the box when every match is on the
' do-not-allow list. The configure dialog rebuilds arColumns and sets the grid's column order,
' visibility and font. The two swap buttons exchange control positions and write the order to
' invswitch.ini, which LoadSwitchSetting replays with bIsLoading raised so the replay does not
' rewrite the file.
Imports Common_Objects
Imports SharedObjects
Imports AlmeVo
Imports System.IO

Partial Public Class frmVendorCredit
    Inherits DevExpress.XtraEditors.XtraForm

 Private Sub cboVendors_Leave(sender As Object, e As System.EventArgs) Handles cboVendors.Leave, cboVendorCode.Leave
  Dim sSQL As String
  Dim sErrorMessage As String
  Dim objDataSet As DataSet
  Dim iIndex As Integer
  Dim bIsVendorBlocked As Boolean

   ' FindStringExact returns -1 when the typed text matches no list entry, so the lookup runs only
   ' for non-empty text that is not already in the list.
   iIndex = Me.cboVendors.FindStringExact(Me.cboVendors.Text)
   sSQL = ""
   If iIndex < 0 And Me.cboVendors.Text <> "" Then
    sErrorMessage = ""
    objDataSet = New DataSet
    sSQL = "EXEC LoadVendorsByName " & xNullFunctions.sNull(Me.cboVendors.Text, 1, True) & ", " & xNullFunctions.iNull(curClientID, 1, True)
    DT.SelectFill(sSQL, "VN", objDataSet, sErrorMessage)
    If objDataSet.Tables("VN").Rows.Count > 0 Then
     ' The vendor counts as blocked until a row without DoNotAllow is found, so one allowed match
     ' is enough. For example, rows flagged True and False leave the vendor allowed.
     bIsVendorBlocked = True
     For Each dr As DataRow In objDataSet.Tables("VN").Rows
      If Not xNullFunctions.bNull(dr.Item("DoNotAllow"), 0, True) Then
       bIsVendorBlocked = False
       Exit For
      End If
     Next dr
     If bIsVendorBlocked Then
      MsgBox("This vendor is on the Do-Not-Allow list for " & Me.cboClients.Text & ".", MsgBoxStyle.Exclamation, "Vendor Not Allowed")
      Me.cboVendors.SelectedIndex = -1
      Me.cboVendors.Text = ""
      Me.cboVendors.Focus()
     End If
    End If
   End If

 End Sub

 Private Sub cboVendors_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboVendors.SelectedIndexChanged
  Dim li As ListItem

   If Not (Me.cboVendors.SelectedItem Is Nothing) Then
    For Each li In Me.cboVendorCode.Items
     ' Items in the code list carry the matching name-list item in Tag, so the match is by
     ' reference, not by text.
     If (li.Tag Is Me.cboVendors.SelectedItem) Then
      Me.cboVendorCode.SelectedItem = li
      Exit For
     End If
    Next
    ' The payee changes only while the vendor option is checked; otherwise the current payee is
    ' left as it was.
    If Me.rdoVendor.Checked Then
     Me.curPayeeID = CInt(CType(Me.cboVendors.SelectedItem, ListItem).Value)
     Me.mCurPayeeType = AlmeVo.Enums.ObjectTypes.Vendors
    End If
   End If

 End Sub

Public Sub UpdateVendorInfo()

   With Me
    LoadVendors()
   End With

 End Sub

 Private Sub pbConfigure_Click(sender As System.Object, e As System.EventArgs)
  Dim frmConfigure As frmInvoiceLineItemConfiguration
  Dim li As ListItem
        Dim idx As Integer
  Dim dgCol As DataGridViewColumn
  Dim iClient As Integer

   ' arColumns is handed to the dialog, then cleared and refilled in the dialog's order once the
   ' user confirms.
   frmConfigure = New frmInvoiceLineItemConfiguration(arColumns)
   frmConfigure.nudFont.Value = Me.dgMain.Font.Size
   frmConfigure.chkShowLineNumbers.Checked = Me.dgMain.RowHeadersVisible
   If frmConfigure.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
    'Update grid
    Me.arColumns.Clear()
    For idx = 0 To frmConfigure.clstFields.Items.Count - 1
     dgCol = GetColumn(frmConfigure.clstFields.Items(idx))
     If Not (dgCol Is Nothing) Then
      dgCol.DisplayIndex = idx
      dgCol.Visible = frmConfigure.clstFields.GetItemChecked(idx)
      ' The posting date preference is kept as the user checked it, but the column is shown only
      ' under cash basis. Under any other basis the flag stays True while the column stays hidden.
      If dgCol.Name = "colPostingDate" Then
       Me.bShowLineItemPostingCodeColumn = dgCol.Visible
       If dgCol.Visible = True Then dgCol.Visible = (Me.curBasis = AlmeVo.Enums.AccountingBasis.Cash)
      End If
      li = New ListItem
      li.Text = dgCol.HeaderText
      li.Value = dgCol.Visible
      li.Tag = dgCol.Name
      Me.arColumns.Add(li)
      iClient = 0
      ' This runs after the ListItem is stored, so a forced cost center column becomes visible
      ' while arColumns still holds the user's choice.
      If (li.Tag = Me.colCostCenter.Name) Then
       If Not (Me.cboClients.SelectedItem Is Nothing) Then
        iClient = CType(Me.cboClients.SelectedItem, InvoiceClient).ClientID
        If SharedObjects.Globals.CCSettings.ForceCostCenters(iClient) Then dgCol.Visible = True
       End If
      End If
      If li.Text = "Posting Date" And li.Value = "True" Then Me.bShowLineItemPostingCodeColumn = True
     End If
    Next
    Me.colExtendedPrice.HeaderText = "Amount"


    Me.dgMain.Font = New Font(Me.dgMain.Font.FontFamily, CType(frmConfigure.nudFont.Value, Single), FontStyle.Regular)
    ' The header height is set to the first row's height, and only when the grid has rows.
    If (Me.dgMain.Rows.Count > 0) Then Me.dgMain.ColumnHeadersHeight = Me.dgMain.Rows(0).Height
    Me.dgMain.RowHeadersVisible = frmConfigure.chkShowLineNumbers.Checked

   End If

 End Sub

 ''' <summary>
 ''' Finds the grid column whose Name equals the item's Tag. It returns Nothing when no column
 ''' matches, and callers skip that item.
 ''' </summary>
 Private Function GetColumn(li As ListItem) As DataGridViewColumn
  Dim dgCol As DataGridViewColumn
  Dim dgColRet As DataGridViewColumn

   For Each dgCol In Me.dgMain.Columns
    If dgCol.Name = li.Tag.ToString Then
     dgColRet = dgCol
     Exit For
    End If
   Next dgCol

   Return dgColRet

 End Function
 
 
 
 Private Sub dgMain_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellEndEdit

   UpdateValue(e.RowIndex, e.ColumnIndex)

 End Sub

 Private Sub UpdateValue(row As Integer, col As Integer)

 End Sub

 Private Sub pbClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbClient.Click

   Me.bSwitching = True
   ' The client panel being further left means client-first order. Swapping moves the code panel
   ' to 4 and the client panel to 85, and focuses whichever control is now first.
   If Me.pnlClient.Left < Me.pnlCode.Left Then
    Me.pnlClient.Left = 85
    Me.pnlCode.Left = 4
    Me.cboCodes.Focus()
   Else
    Me.pnlClient.Left = 4
    Me.pnlCode.Left = 280
    Me.cboClients.Focus()
   End If
   ' The layout is saved only when the swap comes from a user click, not from LoadSwitchSetting.
   If Not bIsLoading Then SaveSwitchSetting()
   Me.bSwitching = False

 End Sub

 Private Sub pbVendorSwitch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbVendorSwitch.Click

   ' This mirrors the client swap, using the vendor name and code boxes.
   If Me.cboVendors.Left < Me.cboVendorCode.Left Then
    Me.cboVendors.Left = 84
    Me.cboVendorCode.Left = 3
    Me.cboVendorCode.Focus()
   Else
    Me.cboVendors.Left = 3
    Me.cboVendorCode.Left = 279
    Me.cboVendors.Focus()
   End If
   If Not bIsLoading Then SaveSwitchSetting()

 End Sub
 
 Private Sub SaveSwitchSetting()
  Dim sw As StreamWriter

   ' The file is overwritten each time with two lines, such as ClientFirst=True and
   ' VendorFirst=False.
   sw = New StreamWriter(gUserSettingsPath & "invswitch.ini", False)
   sw.Write("ClientFirst=" & (Me.pnlClient.Left < Me.pnlCode.Left) & vbCrLf)
   sw.Write("VendorFirst=" & (Me.cboVendors.Left < Me.cboVendorCode.Left) & vbCrLf)
   sw.Close()
   sw.Dispose()
 End Sub
 Private Sub LoadSwitchSetting()
  Dim sr As StreamReader
  Dim sText As String
  Dim aData As String()
  Dim bTmp As Boolean

   If File.Exists(gUserSettingsPath & "invswitch.ini") Then
    sr = New StreamReader(gUserSettingsPath & "invswitch.ini")
    sText = ""
    ' Reading stops at end of file, because ReadLine returns Nothing, which compares equal to "".
    ' It also stops at a blank line.
    Do
     sText = sr.ReadLine
     If sText <> "" Then
      aData = sText.Split("=")
      If sText.StartsWith("ClientFirst=") Then
       ' The button handler runs only when the saved order differs from the current layout. For
       ' example, a saved True while the code panel is left swaps the panels.
       If (xNullFunctions.bNull(aData(1), 0, True) And Me.pnlCode.Left < Me.pnlClient.Left) Or (Not xNullFunctions.bNull(aData(1), 0, True) And Me.pnlClient.Left < Me.pnlCode.Left) Then
        ' bIsLoading is raised so the handler does not save, and its previous value is restored
        ' afterward.
        bTmp = bIsLoading
        bIsLoading = True
        pbClient_Click(New Object, New System.EventArgs)
        bIsLoading = bTmp
       End If
      ElseIf sText.StartsWith("VendorFirst=") Then
       If (xNullFunctions.bNull(aData(1), 0, True) And Me.cboVendorCode.Left < Me.cboVendors.Left) Or (Not xNullFunctions.bNull(aData(1), 0, True) And Me.cboVendors.Left < Me.cboVendorCode.Left) Then
        bTmp = bIsLoading
        bIsLoading = True
        pbVendorSwitch_Click(New Object, New System.EventArgs)
        bIsLoading = bTmp
       End If
      End If
     End If
    Loop Until sText = ""
    sr.Close()
    sr.Dispose()
   End If
 End Sub

#Region " Combobox Functions "

#Region " dgMain Comboboxes "

Private Sub dgMain_EditingControlShowing(sender As System.Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgMain.EditingControlShowing

   ' For the GL account and cost center editors, DropDown style allows typing, and autocomplete is
   ' turned off.
   If TypeOf e.Control Is ComboBox And (Me.dgMain.CurrentCell.ColumnIndex = Me.colExpenseGLAccount.Index Or Me.dgMain.CurrentCell.ColumnIndex = Me.colCostCenter.Index) Then
    cb = e.Control
    cb.DropDownStyle = ComboBoxStyle.DropDown
    cb.AutoCompleteMode = AutoCompleteMode.None
    cb.AutoCompleteSource = AutoCompleteSource.None
   End If

 End Sub
 
 

#End Region

 
#End Region

 
End Class
