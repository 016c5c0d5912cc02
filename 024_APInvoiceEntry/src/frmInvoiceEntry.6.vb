' Fills the invoice entry form from the database: attached documents, recurring categories, a
' payee name, the invoice's line items, the client and code lookups, the payment terms and the
' last bank GL account used for a client. Line items go into two places kept in step by index: the
' grid gvILIS and the "Master" table of mLISource, which BuildLineItemSource creates the first
' time it is needed. LoadCurrentInvoiceLineItems reads curInvoice.InvoiceID without a Nothing
' check, so curInvoice must be set first. Every method logs entry, logs and rethrows any fault,
' and logs its elapsed time in Finally.
Imports AlmeVo.xNullFunctions
Imports Common_Objects
Imports SharedObjects.Globals

Partial Public Class frmInvoiceEntry

 Inherits DevExpress.XtraEditors.XtraForm

#Region "Private Member Variables"
#Region "Layout Variables"
#Region "Designer Variables"

#End Region


#Region "Class Variables"


#End Region
#End Region

#End Region 'Ends the #Region "Private Member Variables"

#Region "Load Screen"


#End Region 'Ends the #Region "Load Screen"
#Region "Load Data"

  ''' <summary>
  ''' Hands the current invoice, user and data access object to the documents control; it does
  ''' nothing while curInvoice is Nothing.
  ''' </summary>
  Private Sub LoadDocuments()
    LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", False)
    Dim sw = Stopwatch.StartNew()
    Try
      If Not curInvoice Is Nothing Then
        uDocs.LoadControl(curInvoice, gUsr, Globals.DT, False, False)
      End If
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.New Invoice Entry")
    End Try
  End Sub

  ''' <summary>
  ''' Rebuilds the recurring category combo from scratch, so calling it again does not duplicate
  ''' entries.
  ''' </summary>
  Private Sub LoadRecInvCategories()
    LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", False)
    Dim sw = Stopwatch.StartNew()
    Try
      Dim strerror As String = ""
            Dim ds As New DataSet
            Dim li As ListItem
      Dim strSQL As String = ""
            cboRecurringCategory.Items.Clear()

            li = New ListItem("<add new>", -1)
            cboRecurringCategory.Items.Add(li)
            li = New ListItem("<none>", 0)
            cboRecurringCategory.Items.Add(li)
            strSQL = ""
      strSQL = "EXEC LoadRecurringInvoiceCategories"
      If DT.SelectFill(strSQL, "C", ds, strerror) = True Then
        For Each dr As DataRow In ds.Tables("C").Rows
          li = New ListItem(sNull(dr("Category"), 0, True), iNull(dr("CategoryID"), 0, True))
                    cboRecurringCategory.Items.Add(li)
                Next
      End If
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.New Invoice Entry")
    End Try
  End Sub

  ''' <summary>
  ''' Looks up a contact's name by ID through a stored procedure and returns the string the scalar
  ''' call leaves in str, which starts out empty.
  ''' </summary>
  Private Function GetPayeeName(cID As Integer) As String
    LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {cID}, False)
    Dim sw = Stopwatch.StartNew()
    Try
      Dim str As String = ""
      Dim strerror As String = ""
      Dim strSQL As String = ""
      strSQL = "EXEC GetContactNameFromID " & iNull(cID, 1, True)
      DT.SelectScalarString(strSQL, str, strerror)
      Return str
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.New Invoice Entry")
    End Try
  End Function

  ''' <summary>
  ''' Reloads every line item of curInvoice, replacing both the grid rows and curInvoice.LineItems,
  ''' and rebuilds ExtendedTotal as the sum of the loaded amounts.
  ''' </summary>
  Private Sub LoadCurrentInvoiceLineItems()
    LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", False)
    Dim sw = Stopwatch.StartNew()
    Try

            Dim ds As New DataSet
      Dim strerror As String = ""
      ' ExtendedTotal is reset here and only grows inside the loop, so UpdateTotal at the end sees
      ' the total of this load alone.
      ExtendedTotal = 0
      Dim strSQL As String = ""
      strSQL = "EXEC LoadInvoiceLineItems " & iNull(curInvoice.InvoiceID, 1, True)
      DT.SelectFill(strSQL, "ILI", ds, strerror)
      ' bLoadingLineItems stays True from before the grid is cleared until after SetProperties.
      bLoadingLineItems = True
      ClearDGRows_THREADSAFE(dgILIS)
      curInvoice.LineItems.Clear()
      For Each dr As DataRow In ds.Tables("ILI").Rows
          Dim li As New APClasses.InvoiceLineItem(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, dr)

          ' When a line uses an expense GL account missing from arGLExpenseIDS, the "all account
          ' types" box is checked once, and DoEvents lets the form process that change before the
          ' row is added.
          If Not (arGLExpenseIDS.Contains(li.ExpenseGLAccountID)) AndAlso Not (chkAllAccountTypes.Checked) Then
              SetCheckBoxValue_THREADSAFE(chkAllAccountTypes, True)
              Application.DoEvents()
          End If

                ' A grid row and a Master row are added together so the two stay the same length.
                AddDGRows_THREADSAFE(dgILIS, Nothing)
                If mLISource Is Nothing Then
                    BuildLineItemSource()
                End If
                mLISource.Tables("Master").Rows.Add()


        ' With RowCount rows in the grid, the new line item lives at index RowCount - 2; LoadCell
        ' is given RowCount - 1 and subtracts one, so both write the same index. For example, with
        ' 3 grid rows the item goes to index 1 and the cells to Master row 1.
        Item(gvILIS.RowCount - 2) = li
        With li
                    LoadCell(gvILIS.RowCount - 1, colCode, .VendorCode)
                    LoadCell(gvILIS.RowCount - 1, colDescription, .Description)
                    LoadCell(gvILIS.RowCount - 1, colLongDescription, .LongDescription)
                    LoadCell(gvILIS.RowCount - 1, colExpenseGLAccount, .ExpenseGLAccountID)
                    LoadCell(gvILIS.RowCount - 1, colExtendedPrice, .Amount)
                    LoadCell(gvILIS.RowCount - 1, colCostCenter, .CostCenterID)
                    LoadCell(gvILIS.RowCount - 1, colQuantity, .Quantity)
                    LoadCell(gvILIS.RowCount - 1, colUnitofMeasure, .UnitOfMeasure)
                    LoadCell(gvILIS.RowCount - 1, colUnitPrice, .UnitPrice)
                    LoadCell(gvILIS.RowCount - 1, col1099Item, .Is1099Item)
                    LoadCell(gvILIS.RowCount - 1, colAdjustment, .Adjustment)
                    LoadCell(gvILIS.RowCount - 1, colWorkOrderNum, .WorkOrderNumber)
                    ' Or and And here do not short-circuit, so every part is evaluated. The cell
                    ' gets 1 Jan 2000 when the posting date is not after the dNull value, or when
                    ' the invoice is neither AP posted nor marked to post to GL; otherwise it gets
                    ' the date as a short date string.
                    LoadCell(gvILIS.RowCount - 1, colPostingDate, IIf(.PostingDate <= dNull(Nothing, 0, True) Or
                                                (Not curInvoice.APPosted And Not chkPostToGL.Checked), New DateTime(2000, 1, 1), .PostingDate.ToShortDateString))
                    LoadCell(gvILIS.RowCount - 1, colVendorCredit, .VendorCredit)
                    LoadCell(gvILIS.RowCount - 1, colManualVendorCredit, .ManualVendorCredit)
                    LoadCell(gvILIS.RowCount - 1, colRentalAddress, .RentalOwnerID)
                    LoadCell(gvILIS.RowCount - 1, colPostingCode, .PostingCodeID)
                    ExtendedTotal += .Amount

                    ' IsBudgetedItem comes from the Tag of the first arGLExpense entry whose Value
                    ' matches the line's GL account; with no match it keeps whatever the
                    ' constructor set.
                    For Each expenseTypeItem As Common_Objects.ListItem In arGLExpense
                        If expenseTypeItem.Value = li.ExpenseGLAccountID Then
                            li.IsBudgetedItem = bNull(expenseTypeItem.Tag, 0, True)
                            Exit For
                        End If
                    Next
                End With

        curInvoice.LineItems.Add(li)
            Next
    dgILIS.SetProperties()
    bLoadingLineItems = False
        UpdateTotal()
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.New Invoice Entry")
    End Try
  End Sub

  ''' <summary>
  ''' Writes one value into the Master table of mLISource, building the source first if needed.
  ''' rowIndex is one greater than the table row it targets, so 0 would give row -1 and throw.
  ''' </summary>
  Private Sub LoadCell(rowIndex As Integer, colName As String, value As Object)
    LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {rowIndex, colName, value}, False)
    Dim sw = Stopwatch.StartNew()
    Try
      If mLISource Is Nothing Then
        BuildLineItemSource()
      End If
      mLISource.Tables("Master").Rows(rowIndex - 1).Item(colName) = value

    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.New Invoice Entry")
    End Try
  End Sub

  ''' <summary>
  ''' Loads the client and code lookups, then the payment terms, and selects the current client if
  ''' it is in the list.
  ''' </summary>
  Private Sub LoadCombos()
    LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", False)
    Dim sw = Stopwatch.StartNew()
    Try
      Dim strerror As String = ""
      Dim ds As DataSet = New DataSet
      Dim strSQL As String = ""
      Dim li As ListItem
      Dim SelClient As InvoiceClient = Nothing
            ' When curInvoice is Nothing, the null-conditional gives Nothing, which converts to 0
            ' for the Integer.
            Dim invoiceClientID As Integer = curInvoice?.ClientID
            strSQL = "EXEC [LoadAllAssignedClients] " & iNull(gUsr.RefID, 1, True) & ", " & iNull(invoiceClientID, 1, True)
            DT.SelectFill(strSQL, "Clients", ds, strerror)
            Dim tempClients As New List(Of Object)
            For Each dr As DataRow In ds.Tables("Clients").Rows
                Dim icl As New InvoiceClient(dr, False)
                Dim IsActiveClient As Boolean = True
                ' Clients whose IsRentalClient value equals the Corporate module are dropped
                ' unless the management company allows corporate accounting.
                If iNull(iNull(dr("IsRentalClient"), 0, True), 0, True) = AlmeVo.Enums.CaliberMainModules.Corporate AndAlso Common_Objects.Globals.gMgmtCoAllowCorporateAccounting = False Then
                    IsActiveClient = False
                End If
                If IsActiveClient Then
                    ' Selection matches curClientID, not the invoice's ClientID that was sent to
                    ' the procedure.
                    If curClientID = icl.ClientID Then
                        SelClient = icl
                    End If
                    tempClients.Add(icl)
                End If
            Next
            ' Both lookups share one list and bind ClientID as the value, so a client shows by
            ' name in one and by code in the other.
            SetupLookupComboBox_THREADSAFE(cboClients, tempClients, "ClientName", "ClientID")
            SetupLookupComboBox_THREADSAFE(cboCodes, tempClients, "Code", "ClientID")

        strSQL = "EXEC LoadAcctTerms"
      ' The same DataSet is reused; the terms go into a separate "PT" table next to "Clients".
      DT.SelectFill(strSQL, "PT", ds, strerror)

      cboPaymentTerms.Items.Clear()
      For Each dr As DataRow In ds.Tables("PT").Rows
        li = New ListItem
        li.Text = sNull(dr("AcctTerm"), 0, True)
        li.Value = iNull(dr("AcctTermID"), 0, True)
        ' Tag holds the term's IsDefault flag for use elsewhere.
        li.Tag = bNull(dr("IsDefault"), 0, True)
        cboPaymentTerms.Items.Add(li)
      Next

      If Not SelClient Is Nothing Then
        cboClients.SelectedItem = SelClient
        ' This runs only when a client was selected, and it can only match once cboBankGLAccounts
        ' already holds its items.
        GetLastPaymentGLAccount()
      End If
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.New Invoice Entry")
    End Try
  End Sub

    ''' <summary>
    ''' Binds a list to a grid lookup and shows only the display column. Off the UI thread it calls
    ''' itself again through Invoke, so the else branch always runs on the control's thread, and
    ''' entry and timing are logged for both calls.
    ''' </summary>
    Private Sub SetupLookupComboBox_THREADSAFE(ByVal cbo As InvoiceEntryGridLookup, ByVal records As List(Of Object), ByVal columnVisible As String, ByVal columnValue As String)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {cbo, records, columnVisible, columnValue}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                If cbo.InvokeRequired Then
                    Dim del As New DEL_SetupLookupComboBox(AddressOf SetupLookupComboBox_THREADSAFE)
                    Invoke(del, cbo, records, columnVisible, columnValue)
                Else
                    cbo.Properties.DisplayMember = columnVisible
                    cbo.Properties.ValueMember = columnValue
                    cbo.Properties.DataSource = records
                    cbo.Properties.AutoComplete = True
                    cbo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
                    cbo.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.Contains
                    cbo.Properties.ImmediatePopup = True
                    ' PopulateViewColumns creates the view's columns from the data source, so it
                    ' must come before the loop that hides all but the display column.
                    cbo.Properties.PopulateViewColumns()
                    cbo.Properties.NullText = ""
                    For Each col As DevExpress.XtraGrid.Columns.GridColumn In cbo.Properties.View.Columns
                        If col.FieldName <> columnVisible Then col.Visible = False
                    Next
                End If
            Catch ex As Exception
                ' This inner catch logs the error and rethrows it, so the outer Fault and rethrow
                ' also see setup failures and the caller does not carry on with a partly set up
                ' combo.
                _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, ex.Message)
                Throw
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the last payment GL account for curClientID and selects the matching bank account
    ''' item. A result of 0 or below, or one with no matching item, leaves the selection unchanged.
    ''' </summary>
    Private Sub GetLastPaymentGLAccount()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim strError As String = ""
            Dim intLastPaymentGLAccount As Integer = 0
            Dim strSQL As String = ""
            strSQL = "EXEC GetLastPaymentGLAccountForClient " & iNull(curClientID, 1, True)
            DT.SelectScalarInteger(strSQL, intLastPaymentGLAccount, strError)
            If intLastPaymentGLAccount > 0 Then
                For Each GL As Common_Objects.ListItem In cboBankGLAccounts.Items
                    If intLastPaymentGLAccount = GL.Value Then
                        cboBankGLAccounts.SelectedItem = GL
                        ' Only the first matching item is selected.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub LoadSettings()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", False)
        Dim sw = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            ' Timing is logged in Finally, so it is recorded even after Fault has logged an
            ' exception that is being rethrown.
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

#End Region 'Ends the #Region "Load Data"
End Class
