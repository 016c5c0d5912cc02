' Part of a chart-of-accounts form: it routes menu and toolbar commands to the form's Add, Edit
' and Delete routines, toggles display settings, resets the search, sets a read-only flag from the
' user's role, starts a background load, and imports accounts from an Excel workbook. Every
' routine uses the same wrapper: an entry log, a stopwatch, a fault log followed by a rethrow, and
' an elapsed-time log in Finally. The handlers share form-level state, including mSettings,
' bReadonly, bIsMaster, mCurrentClient and bwLoad. The import reads each spreadsheet row, finds or
' creates the category and account for the current client, links the two, and then reloads the
' form.
Imports System.ComponentModel
Imports System.Reflection
Imports Common_Objects
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports AlmeVo.xNullFunctions

Partial Public Class frmMasterChartOfAccounts
  Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

  ''' <summary>
  ''' Declared WithEvents so that handlers bound with Handles bwLoad follow the field. Each time a
  ''' new worker is assigned, Visual Basic detaches those handlers from the old object and attaches
  ''' them to the new one.
  ''' </summary>
  Private WithEvents bwLoad As BackgroundWorker

#End Region

#Region "Methods"

  ''' <summary>
  ''' The menu item and the toolbar button for New both call Add, so the two entry points behave the
  ''' same. The Edit and Delete pairs below follow the same pattern.
  ''' </summary>
  Private Sub NewToolStripMenuItem_ItemClick(sender As Object, e As EventArgs) Handles NewToolStripMenuItem.Click
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
    Dim sw As Stopwatch = Stopwatch.StartNew
    Try
      Me.Add()
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
      ' A bare Throw rethrows after the fault is logged and keeps the original stack trace.
      Throw
    Finally
      ' Runs on both success and failure, so the elapsed time is logged even when Add throws.
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
    End Try
  End Sub

  Private Sub tsbNew_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbNew.ItemClick
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
    Dim sw As Stopwatch = Stopwatch.StartNew
    Try
      Me.Add()
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
    End Try
  End Sub

  Private Sub EditToolStripMenuItem_ItemClick(sender As Object, e As EventArgs) Handles EditToolStripMenuItem.Click
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
    Dim sw As Stopwatch = Stopwatch.StartNew
    Try
      Me.Edit()
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
    End Try
  End Sub

  Private Sub tsbEdit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbEdit.ItemClick
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
    Dim sw As Stopwatch = Stopwatch.StartNew
    Try
      Me.Edit()
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
    End Try
  End Sub

  Private Sub DeleteToolStripMenuItem_ItemClick(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
    Dim sw As Stopwatch = Stopwatch.StartNew
    Try
      Me.Delete()
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
    End Try
  End Sub

  Private Sub tsbDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbDelete.ItemClick
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
    Dim sw As Stopwatch = Stopwatch.StartNew
    Try
      Me.Delete()
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
    End Try
  End Sub

  ''' <summary>
  ''' Flips the stored setting, then updates the button so its caption names the action the next
  ''' click will take. While accounts are hidden, the caption offers "Show" with image 0; otherwise
  ''' it offers "Hide" with image 1.
  ''' </summary>
  Private Sub tsbHideShow_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbHideShow.ItemClick
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
    Dim sw As Stopwatch = Stopwatch.StartNew
    Try
      Me.mSettings.HideInactiveAccounts = Not Me.mSettings.HideInactiveAccounts
      If Me.mSettings.HideInactiveAccounts Then
        Me.tsbHideShow.Caption = "Show Inactive Accounts"
        Me.tsbHideShow.Glyph = Me.ImageCollection1.Images(0)
      Else
        Me.tsbHideShow.Caption = "Hide Inactive Accounts"
        Me.tsbHideShow.Glyph = Me.ImageCollection1.Images(1)
      End If

      ' Saves the settings on every toggle. If saving throws, the flag and caption have already
      ' changed before the exception is logged and rethrown.
      Me.SaveSettings()
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
    End Try
  End Sub

  Private Sub tsbZeroByFiscalYear_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles tsbZeroByFiscalYear.CheckedChanged
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
    Dim sw As Stopwatch = Stopwatch.StartNew
    Try
      ' Copies the button's checked state into the settings. Unlike the hide/show toggle, this
      ' handler does not call SaveSettings.
      Me.mSettings.ZeroBalanceByFiscalYear = Me.tsbZeroByFiscalYear.Checked
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
    End Try
  End Sub

  Private Sub tsbClear_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbClear.ItemClick
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
    Dim sw As Stopwatch = Stopwatch.StartNew
    Try
      ' The order is: clear the filters, search with empty text, hide the results panel, and
      ' finally move focus to the first link of the search box.
      Me.ClearFilters()
      Me.Search("")
      Me.pnlSearchResults.Visible = False

      ' set the focus to the search text box
      Me.txtSearch.Links(0).Focus()
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
    End Try
  End Sub

  ''' <summary>
  ''' The flag starts as writable and becomes read-only only when the role check fails. Which role
  ''' is checked depends on bIsMaster. For example, with bIsMaster True and a user lacking "Manage
  ''' Master Chart of Accounts", bReadonly ends up True.
  ''' </summary>
  Private Sub LoadPermissions()
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", False)
    Dim sw As Stopwatch = Stopwatch.StartNew
    Try

      bReadonly = False
      If bIsMaster Then
        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Master Chart of Accounts", True) Then
          bReadonly = True
        End If
      Else
        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Client Chart of Accounts", True) Then
          bReadonly = True
        End If
      End If
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
    End Try
  End Sub

  Private Sub LoadAccountsThreaded()
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", False)
    Dim sw As Stopwatch = Stopwatch.StartNew
    Try
      ' A fresh worker is created on every call. RunWorkerAsync returns at once and raises DoWork
      ' on a thread-pool thread, so the time logged here covers only the startup. A second call
      ' while an earlier worker is still running leaves that worker running, with the field now
      ' pointing at the new one.
      bwLoad = New BackgroundWorker
      bwLoad.WorkerSupportsCancellation = True
      bwLoad.RunWorkerAsync()
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
    End Try
  End Sub

  Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {sender, e}, False)
    Dim sw As Stopwatch = Stopwatch.StartNew

    Try

      ' In master mode a double-click opens the editor; otherwise it opens the read-only view.
      ' PerformClick raises the button's own ItemClick, so that handler's logging and checks run
      ' as well.
      If bIsMaster = True Then
        Me.tsbEdit.PerformClick()
      Else
        Me.tsbView.PerformClick()
      End If

    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
    End Try
  End Sub

  ''' <summary>
  ''' If the file does not exist, the method returns without any message. The extension is the text
  ''' after the last dot and is compared case-sensitively: "coa.xlsx" gives "xlsx", while "COA.XLSX"
  ''' is rejected as not a spreadsheet.
  ''' </summary>
  Private Sub ImportAccounts(file As String)
    LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Master Chart of Accounts", New Object() {file}, False)
    Dim sw As Stopwatch = Stopwatch.StartNew
    Try

      Dim sSQL As String = ""
      If System.IO.File.Exists(file) Then
        Dim sExt As String = file.Substring(file.LastIndexOf(".") + 1)
        Dim ExcelConnection As OleDb.OleDbConnection

        If sExt = "xls" Then
          ' Jet 4.0 is available only to 32-bit processes, so 64-bit processes open .xls files
          ' through ACE 12.0. HDR=Yes treats the first row as column headers rather than data, and
          ' IMEX=1 reads mixed-type columns as text.
          If Environment.Is64BitProcess Then
            ExcelConnection = New OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & file & """;Extended Properties=""Excel 8.0;HDR=Yes;IMEX=1;""")
          Else
            ExcelConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" & file & """;Extended Properties=""Excel 8.0;HDR=Yes;IMEX=1;""")
          End If

        ElseIf sExt = "xlsx" Then
          ExcelConnection = New OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" & file & """;Extended Properties=""Excel 12.0 Xml;HDR=Yes;IMEX=1;""")
        Else
          Cursor.Current = Cursors.Default
          Cursor.Show()
          MsgBox("The file you selected is not an Excel spreadsheet.", MsgBoxStyle.Critical, "File Selection Error")
          Exit Sub
        End If

        Dim da As OleDb.OleDbDataAdapter
        Dim ds As DataSet
        ' If opening fails, for example because the workbook is locked, the cursor is reset, a
        ' message is shown and the method exits without logging a fault.
        Try
          da = New OleDb.OleDbDataAdapter("", ExcelConnection)
          ds = New DataSet
          ExcelConnection.Open()
        Catch ex As Exception
          Cursor.Current = Cursors.Default
          Cursor.Show()
          MsgBox("Unable to open the selected Excel spreadsheet.  Please make sure it is not already opened by you or another user.", MsgBoxStyle.Critical, "Excel Spreadsheet In Use")
          Exit Sub
        End Try

        Try
          ' Only a worksheet named sheet1 is read. A workbook without that sheet fails at Fill and
          ' ends up in the "Import Failed" message below.
          sSQL = "SELECT * FROM [sheet1$]"
          da.SelectCommand.CommandText = sSQL
          da.Fill(ds, "ExcelData")

          For Each row As DataRow In ds.Tables("ExcelData").Rows

            Dim accountNumber As String = ""
            Dim accountId As Integer = 0
            Dim accountName As String = ""
            Dim accountCategoryName As String = ""
            Dim accountType As String = ""
            Dim accountCategoryId As Integer
            Dim accountTypeId As Integer = 0
            ' The column layout is fixed: column 0 holds "number:name", column 1 the category
            ' name, and column 2 the account type. For example, "1000: Cash" splits into number
            ' "1000" and name "Cash". With no colon the name is empty, and "1000:Cash:Main" keeps
            ' only "Cash".
            Dim accountRadix As String = sNull(row(0))
            Dim accountCategory As String = sNull(row(1))
            Dim accountClass As String = sNull(row(2))

            Dim hyphen As String = ""
            Dim adx() As String = accountRadix.Split(":"c)
            accountNumber = adx(0).Trim
            accountName = If(adx.Length > 1, adx(1).Trim, "")

            accountCategoryName = accountCategory
            accountType = accountClass

            Dim clientId As Integer = 0
            If mCurrentClient IsNot Nothing Then
              clientId = mCurrentClient.ClientID
            End If
            ' Accounts with a positive numeric number are matched on AccountNumber; anything else
            ' is matched on AccountName. For example, "0: Suspense" is numeric but not above zero,
            ' so it is matched by the name "Suspense". Only non-deleted top-level accounts of this
            ' client are considered, and clientId is 0 when no client is loaded.
            If IsNumeric(accountNumber) AndAlso CDbl(accountNumber) > 0 Then
              sSQL = "SELECT AccountID FROM Accounts WHERE IsDeleted = 0 AND (ParentID = 0 OR ParentID IS NULL) AND ClientID = " & iNull(clientId, 1) & " AND AccountNumber = " & sNull(accountNumber, 1)
            Else
              sSQL = "SELECT AccountID FROM Accounts WHERE IsDeleted = 0 AND (ParentID = 0 OR ParentID IS NULL) AND ClientID = " & iNull(clientId, 1) & " AND AccountName = " & sNull(accountName, 1)
            End If
            ' The data helpers report errors through the third, ByRef argument. Any non-empty text
            ' becomes an exception that stops the loop. Rows already written are not undone here.
            Globals.DT.SelectScalarInteger(sSQL, accountId, hyphen)
            If hyphen <> "" Then Throw New Exception(hyphen)

            sSQL = "SELECT AcctCategoryID FROM AccountCategories WHERE CategoryName = " & sNull(accountCategoryName, 1) & " AND ClientID = " & iNull(clientId, 1)
            Globals.DT.SelectScalarInteger(sSQL, accountCategoryId, hyphen)
            If hyphen <> "" Then Throw New Exception(hyphen)
            ' A category that does not exist for this client is inserted, and InsertUnique returns
            ' its new ID into accountCategoryId.
            If accountCategoryId = 0 Then
              sSQL = "INSERT INTO AccountCategories (CategoryName, ClientID) VALUES (" & sNull(accountCategoryName, 1) & ", " & iNull(clientId, 1) & ")"
              Globals.DT.InsertUnique(sSQL, hyphen, accountCategoryId)
              If hyphen <> "" Then Throw New Exception(hyphen)
            End If

            ' The account type is looked up by name across all clients, with no client filter.
            sSQL = "SELECT AccountTypeID FROM AccountTypes WHERE AccountType = " & sNull(accountType, 1)
            Globals.DT.SelectScalarInteger(sSQL, accountTypeId, hyphen)
            If hyphen <> "" Then Throw New Exception(hyphen)

            ' An account is inserted only when no match was found. Existing accounts are not
            ' updated with the sheet's name or type.
            If accountId = 0 Then
              sSQL = "INSERT INTO Accounts (AccountNumber, AccountName, AccountTypeID, ClientID) VALUES (" & sNull(accountNumber, 1) & ", " & sNull(accountName, 1) & ", " & iNull(accountTypeId, 1) & ", " & iNull(clientId, 1) & ")"
              Globals.DT.InsertUnique(sSQL, hyphen, accountId)
              If hyphen <> "" Then Throw New Exception(hyphen)
            End If

            ' The link is inserted for every row that has both IDs, including accounts that
            ' already existed. Re-importing the same sheet therefore issues these inserts again.
            If accountId > 0 And accountCategoryId > 0 Then
              sSQL = "INSERT INTO LinkAccountToAccountCategory (AccountID, AcctCategoryID) VALUES (" & iNull(accountId, 1) & ", " & iNull(accountCategoryId, 1) & ")"
              Globals.DT.Insert(sSQL, hyphen)
              If hyphen <> "" Then Throw New Exception(hyphen)
            End If

          Next

          ' After a successful import the connection is closed and the form is reloaded for the
          ' same client, so the grid shows the imported accounts before the success message
          ' appears.
          ExcelConnection.Close()
          Me.LoadForm(mCurrentClient)

          MsgBox("The import of accounts completed successfully.", vbInformation, "Import Complete")
        Catch ex As Exception
          ' On failure the connection is closed and the reason is shown. The exception is not
          ' rethrown, so the outer fault log does not record it.
          ExcelConnection.Close()
          MsgBox("The import of accounts failed for the following reason:  " & ex.Message, vbExclamation, "Import Failed")
        End Try
      End If

    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
    End Try
  End Sub

#End Region

End Class
