' Imports a client's chart of accounts, either from the toolbar import button or from an Excel
' sheet. The import button chooses its path from the current client and the source dialog. A data
' mapper form handles client 0 and file sources. Master or other-client sources go through the
' ImportFromMasterChartOfAccounts procedure, which can be narrowed to chosen account IDs and is
' preceded by a warning built from GetUsedCOAValues. ImportAccounts reads a worksheet row by row,
' looking up or inserting categories and accounts through DT and then linking them. Each method
' wraps its body in the same MethodTimeLogger enter, fault and elapsed-time calls.
Imports Common_Objects
Imports AlmeVo
Imports DataCore
Imports APClasses
Imports AP
Imports CaliberData

Partial Public Class frmChartofAccounts
    Inherits Common_Objects.ToolboxBase

    ''*********************************************************************************************
    '''* Procedure: tsbImport_Click
    ''*Purpose: Imports data into chart of accounts.
    '''*
    ''*********************************************************************************************
    Private Sub tsbImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbImport.Click
        ' Logs entry with the arguments; the matching Fault and Log calls sit in the Catch and
        ' Finally blocks below, so every exit, including each early Exit Sub, still records
        ' elapsed time.
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            Dim sSql As String = ""
            Dim clientID As Integer = 0
            ' The client currently loaded on the form decides which import path is offered.
            clientID = mCurrClientID

            ' With no client selected (ID 0) the source dialog is skipped and the data mapper form
            ' opens directly, receiving 0 as the client.
            If clientID = 0 Then
                Dim form As New DataImport.frmDataMapperChartOfAccounts(Globals.gCore, clientID)
                form.ShowDialog()
            Else

                Dim fForm As New frmImportFrom
                Dim specificAccounts As Boolean
                If fForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    specificAccounts = fForm.chkSelectSpecificAccounts.Checked
                    Dim accounts As String = ""
                    Dim clientID2 As Integer = 0

                    ' Only the "other client" option reads a source client from the combo; for the
                    ' master option clientID2 stays 0.
                    If fForm.rOther.Checked Then
                        clientID2 = CInt(CType(fForm.cboClients.SelectedItem, ListItem).Value)
                    End If

                    ' The account picker is offered only for master or other-client sources; a
                    ' file source ignores the "select specific accounts" box.
                    If specificAccounts And (fForm.rMaster.Checked Or fForm.rOther.Checked) Then
                        Dim sf As New frmSelectAccounts(clientID2)
                        If sf.ShowDialog = Windows.Forms.DialogResult.OK Then

                            'Build the string of selected accounts.
                            For Each row As DataGridViewRow In sf.dgMain.Rows
                                ' Rows whose first cell bNull treats as true are collected, and
                                ' their Account tags (set by frmSelectAccounts) give the IDs.
                                ' Picking accounts 12, 40 and 7 yields "12|40|7", the form passed
                                ' as the last procedure argument.
                                If bNull(row.Cells(0).Value) Then
                                    If accounts = "" Then
                                        accounts = CType(row.Tag, Account).AccountID.ToString
                                    Else
                                        accounts += "|" & CType(row.Tag, Account).AccountID.ToString
                                    End If
                                End If
                            Next
                        Else
                            ' Cancelling the picker stops the whole import before any database
                            ' call, and LoadAccounts is skipped.
                            Exit Sub
                        End If
                    End If

                    ' The master branch passes 0 as the source to ImportFromMasterChartOfAccounts.
                    If fForm.rMaster.Checked Then
                        Dim importPostingCodes As Boolean = False

                        Dim postingCodes As String = ""

                        ' OkCancel (1) plus AbortRetryIgnore (2) adds up to 3, the Yes/No/Cancel
                        ' button set. The prompt therefore offers Yes (import codes), No (accounts
                        ' only) and Cancel (stop).
                        Dim response As MsgBoxResult = MsgBox("Do you also want to import Posting Codes from the Master list?", CType(MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question, MsgBoxStyle), "Import Posting Codes")
                        If response = MsgBoxResult.Cancel Then
                            Exit Sub
                        ElseIf response = MsgBoxResult.Yes Then
                            importPostingCodes = True
                        End If

                        'Get count of already used values... 
                        Dim ds As New DataSet
                        Dim warning As String = ""

                        ' GetUsedCOAValues reports counts of used accounts, invoice-linked
                        ' accounts and posting codes for the target client; the message built from
                        ' them only warns and never blocks the import.
                        sSql = "EXEC [GetUsedCOAValues] " & iNull(mCurrClientID)

                        If Not DT.SelectFill(sSql, "COAVals", ds, postingCodes) Then
                            MsgBox(postingCodes, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If

                        ' Only the first returned row is read, because of the Exit For at the end
                        ' of the loop body.
                        For Each row As DataRow In ds.Tables("COAVals").Rows
                            If iNull(row("COACount"), 0) > 0 Then
                                If iNull(row("InvCount"), 0) > 0 Then
                                    warning = "This client contains existing accounts with transactions and existing accounts linked to invoices, those accounts will not be overwritten."
                                Else
                                    warning = "This client contains existing accounts with transactions, those accounts will not be overwritten."
                                End If
                            End If

                            ' The invoice-only message is used only when the account check above
                            ' set nothing. When both counts are positive, the combined sentence
                            ' from the previous block is kept.
                            If iNull(row("InvCount"), 0) > 0 And warning = "" Then
                                warning = "This client contains existing accounts linked to invoices, those accounts will not be overwritten."
                            End If

                            ' The posting code note is appended only when codes are being
                            ' imported, so declining codes hides a positive PCCount.
                            If importPostingCodes And iNull(row("PCCount"), 0) > 0 Then
                                warning = warning & "  This client also contains used posting codes, they will not be overwritten."
                            End If
                            Exit For
                        Next

                        If warning <> "" Then
                            Dim ans As MsgBoxResult = MsgBox("Warning: " & warning & vbNewLine & "Do you wish to continue?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), AlmeVo.Globals.gBrandName)
                            If ans = MsgBoxResult.No Then
                                Exit Sub
                            End If
                        End If

                        ' The wait cursor is reset to Default on both the failure and success
                        ' paths below. An exception thrown here skips that reset.
                        Me.Cursor = Cursors.WaitCursor
                        Cursor.Show()


                        ' Arguments are the source (0), the target client, the posting-codes flag,
                        ' a fixed 1 and the account list. Math.Abs turns a -1 integer form of True
                        ' into 1.
                        sSql = "EXEC ImportFromMasterChartOfAccounts 0, " & iNull(mCurrClientID) & ", " & Math.Abs(iNull(importPostingCodes)) & ", 1, " & sNull(accounts)

                        ' Only when specific accounts were chosen is the command rewritten by
                        ' WrapCOAImportPreservingExistingAccounts for the current client; a full
                        ' import runs the procedure unwrapped.
                        If accounts <> "" Then
                            sSql = WrapCOAImportPreservingExistingAccounts(sSql, mCurrClientID)
                        End If

                        ' On failure the same postingCodes string receives the error text, which
                        ' is then shown to the user.
                        If Not DT.ExecuteSQL(sSql, postingCodes) Then
                            Me.Cursor = Cursors.Default
                            Cursor.Show()
                            MsgBox(postingCodes, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If

                        Me.Cursor = Cursors.Default
                        Cursor.Show()

                        ' Listeners are told that posting codes changed; any exception they raise
                        ' is swallowed so the import still counts as done and the accounts reload.
                        If importPostingCodes Then
                            Try
                                EventFactory.Factory.RaisePostingCodeImportHappened()
                            Catch ex As Exception
                            End Try
                        End If


                    ElseIf fForm.rFile.Checked Then
                        ' The file option hands the whole import to the data mapper form for the
                        ' current client.
                        Dim form As New DataImport.frmDataMapperChartOfAccounts(Globals.gCore, clientID)
                        form.ShowDialog()
                    ElseIf fForm.rOther.Checked Then
                        Dim importPostingCodes As Boolean = False
                        Dim postingCodes As String = ""
                        ' This branch asks only Yes/No, so unlike the master branch there is no
                        ' way to cancel at this prompt.
                        If MsgBox("Do you also want to import Posting Codes from the " & CType(fForm.cboClients.SelectedItem, ListItem).Text & " list?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question, MsgBoxStyle), "Import Posting Codes") = MsgBoxResult.Yes Then
                            importPostingCodes = True
                        End If

                        'Get count of already used values... 
                        Dim ds As New DataSet
                        Dim warning As String = ""

                        sSql = "EXEC [GetUsedCOAValues] " & iNull(mCurrClientID)

                        If Not DT.SelectFill(sSql, "COAVals", ds, postingCodes) Then
                            MsgBox(postingCodes, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If

                        ' Again only the first row is read. This branch ignores InvCount and puts
                        ' the posting code note on a new line instead of the same line.
                        For Each row As DataRow In ds.Tables("COAVals").Rows
                            If iNull(row("COACount"), 0) > 0 Then
                                warning = "This client contains existing Accounts with transactions, they will not be overwritten."
                            End If

                            If importPostingCodes And iNull(row("PCCount"), 0) > 0 Then
                                warning = warning & vbNewLine & "This client also contains used Posting Codes, they will not be overwritten."
                            End If
                            Exit For
                        Next

                        If warning <> "" Then
                            Dim ans As MsgBoxResult = MsgBox("Warning: " & warning & vbNewLine & "Do you wish to continue?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), AlmeVo.Globals.gBrandName)
                            If ans = MsgBoxResult.No Then
                                Exit Sub
                            End If
                        End If

                        Me.Cursor = Cursors.WaitCursor
                        Cursor.Show()

                        ' The selected combo item's Value becomes the source client, and bNull is
                        ' used here to format the posting-codes flag.
                        sSql = "EXEC ImportFromMasterChartOfAccounts " & iNull(CType(fForm.cboClients.SelectedItem, ListItem).Value) & ", " & iNull(mCurrClientID) & ", " & bNull(importPostingCodes) & " , 1, " & sNull(accounts)

                        ' As in the master branch, the wrapper applies only when an account list
                        ' was built.
                        If accounts <> "" Then
                            sSql = WrapCOAImportPreservingExistingAccounts(sSql, mCurrClientID)
                        End If


                        If Not DT.ExecuteSQL(sSql, postingCodes) Then
                            Me.Cursor = Cursors.Default
                            Cursor.Show()
                            MsgBox(postingCodes, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If

                        Me.Cursor = Cursors.Default
                        Cursor.Show()

                        If importPostingCodes Then
                            Try
                                EventFactory.Factory.RaisePostingCodeImportHappened()
                            Catch ex As Exception
                            End Try
                        End If

                    End If
                End If
            End If

            ' Reached after the master, file, other-client and client-0 paths, and also when the
            ' source dialog is not confirmed. Every Exit Sub above bypasses it.
            LoadAccounts()
        Catch ex As Exception
            ' Faults are logged and rethrown unchanged to the caller.
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs on every exit, including the early returns, so each call logs its duration.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try

    End Sub

    ''*********************************************************************************************
    '''* Procedure: ImportAccounts 
    ''*Purpose: Imports accounts from approved format
    '''*
    ''*********************************************************************************************
    Private Sub ImportAccounts(ByVal file As String)


        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {file}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        'Variables used in the importing process 
        Try
            Dim sSql As String = ""

            ' A missing file ends the method silently, with no message and no reload.
            If System.IO.File.Exists(file) Then

                ' The extension is the text after the last dot; for a path without a dot,
                ' LastIndexOf gives -1, so the whole path is compared and rejected below. Only
                ' lowercase "xls" and "xlsx" match.
                Dim fileExtension As String = file.Substring(file.LastIndexOf(".") + 1)
                Dim excelConnection As OleDb.OleDbConnection

                'File type different by spreadsheet 
                If fileExtension = "xls" Then
                    ' The Jet provider serves .xls files and the ACE provider serves .xlsx.
                    ' HDR=Yes makes the first sheet row the column names, and IMEX=1 reads
                    ' mixed-type columns as text.
                    excelConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" + file + """;Extended Properties=""Excel 8.0;HDR=Yes;IMEX=1;""")
                ElseIf fileExtension = "xlsx" Then
                    excelConnection = New OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=""" + file + """;Extended Properties=""Excel 12.0 Xml;HDR=Yes;IMEX=1;""")
                Else
                    Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    Windows.Forms.Cursor.Show()
                    MsgBox("The file you selected is not an Excel spreadsheet.", CType(MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle), "File Selection Error")
                    Return
                End If

                ' The adapter starts with an empty command; its text is set to the worksheet query
                ' once the connection is open.
                Dim excelAdapter As New OleDb.OleDbDataAdapter("", excelConnection)
                Dim excelSet As New DataSet


                'open the excel connection for importing
                Try
                    ' An open failure (for example, the file is locked) shows a message and
                    ' returns without throwing, so the outer Catch is not reached.
                    excelConnection.Open()
                Catch ex As Exception
                    Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    Windows.Forms.Cursor.Show()
                    MsgBox("Unable to open the selected Excel spreadsheet.  Please make sure it is not already opened by you or another user.", CType(MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle), "Excel Spreadsheet In Use")
                    Exit Sub
                End Try

                Try
                    'this is the core of the import process
                    'A = GL ID and account name
                    'B = Category
                    'C = Account Type

                    sSql = "SELECT * FROM [sheet1$]"
                    'Build the adapter for our data retrieval
                    excelAdapter.SelectCommand.CommandText = sSql
                    ' The query reads the sheet named sheet1; each data row becomes one account to
                    ' import.
                    excelAdapter.Fill(excelSet, "ExcelData")
                    'first we loop through the excel splish splash
                    For Each eRow As DataRow In excelSet.Tables("ExcelData").Rows
                        Dim account_num As String = ""
                        Dim account_name As String = ""
                        Dim account_category As String = ""
                        Dim account_type As String = ""
                        ' Column positions, not header names, are used. Column 0 holds
                        ' "number:name", column 1 becomes the category and column 2 becomes the
                        ' account type.
                        Dim GL As String = sNull(eRow.Item(0))
                        Dim Name As String = sNull(eRow.Item(1))
                        Dim Category As String = sNull(eRow.Item(2))
                        Dim err As String = ""
                        Dim arrGL() As String
                        Dim intAccount As Integer = 0    'this checks is the ID is present
                        Dim intCategory As Integer       'this checks to see if the category ID exists
                        Dim intType As Integer = 0       'this checks to see if the type of account exists
                        'lets grab the data from the erp
                        'and load it up
                        arrGL = GL.Split(CType(":", Char))
                        ' Splitting on the colon turns "4000: Sales" into number "4000" and name
                        ' "Sales"; with no colon the name is empty.
                        account_num = arrGL(0).Trim
                        account_name = If(arrGL.Length > 1, arrGL(1).Trim, "")
                        account_category = Name
                        account_type = Category
                        Dim clientID As Integer = 0
                        clientID = mCurrClientID
                        'does the account_id exist?
                        If IsNumeric(account_num) AndAlso CDbl(account_num) > 0 Then
                            ' A positive numeric number is matched by AccountNumber; anything else
                            ' falls back to AccountName. Only undeleted top-level accounts of this
                            ' client are searched.
                            sSql = "SELECT AccountID FROM Accounts WHERE IsDeleted = 0 AND (ParentID = 0 OR ParentID IS NULL) AND ClientID = " & iNull(clientID) & " AND AccountNumber = " & sNull(account_num)
                        Else
                            sSql = "SELECT AccountID FROM Accounts WHERE IsDeleted = 0 AND (ParentID = 0 OR ParentID IS NULL) AND ClientID = " & iNull(clientID) & " AND AccountName = " & sNull(account_name)
                        End If
                        ' A non-empty err becomes an exception, which the inner Catch turns into a
                        ' failure message. Rows already written stay in the database.
                        DT.SelectScalarInteger(sSql, intAccount, err)
                        If err <> "" Then Throw New Exception(err)
                        'does the category exist?
                        sSql = "SELECT AcctCategoryID FROM AccountCategories WHERE CategoryName = " & sNull(account_category) & " AND ClientID = " & iNull(clientID)
                        ' intCategory starts at the Integer default of 0, which the check below
                        ' treats as "not found".
                        DT.SelectScalarInteger(sSql, intCategory, err)
                        If err <> "" Then Throw New Exception(err)

                        ' Missing categories are created per client, and InsertUnique returns the
                        ' new ID into intCategory.
                        If intCategory = 0 Then
                            'we need to add it 
                            sSql = "INSERT INTO AccountCategories (CategoryName, ClientID) VALUES (" & sNull(account_category) & ", " & iNull(clientID) & ")"
                            DT.InsertUnique(sSql, err, intCategory)
                            If err <> "" Then Throw New Exception(err)
                        End If
                        'does the type of account exist?
                        sSql = "SELECT AccountTypeID FROM AccountTypes WHERE AccountType = " & sNull(account_type)
                        ' Account types are looked up globally, not per client, and are never
                        ' created. An unknown type leaves intType at 0, which is written as the
                        ' account's type.
                        DT.SelectScalarInteger(sSql, intType, err)
                        If err <> "" Then Throw New Exception(err)

                        ' An existing account is reused as is; its name and type are not updated
                        ' from the sheet.
                        If intAccount = 0 Then
                            'on to the account name
                            sSql = "INSERT INTO Accounts (AccountNumber, AccountName, AccountTypeID, ClientID) VALUES (" & sNull(account_num) & ", " & sNull(account_name) & ", " & iNull(intType) & ", " & iNull(clientID) & ")"
                            DT.InsertUnique(sSql, err, intAccount)
                            If err <> "" Then Throw New Exception(err)
                        End If

                        'at this point we have the three pieces now lets pass some data
                        If intAccount > 0 And intCategory > 0 Then
                            'link the category and the account
                            sSql = "INSERT INTO LinkAccountToAccountCategory (AccountID, AcctCategoryID) VALUES (" & iNull(intAccount) & ", " & iNull(intCategory) & ")"
                            ' The link is inserted for both new and existing accounts whenever
                            ' both IDs are positive.
                            DT.Insert(sSql, err)
                            If err <> "" Then Throw New Exception(err)
                        End If
                    Next
                    ' LoadForm refreshes the form for the current client before the success
                    ' message is shown.
                    excelConnection.Close()
                    LoadForm(mCurrClient)
                    MsgBox("The import of accounts completed successfully.", CType(MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle), "Import Complete")
                Catch imp_err As Exception
                    ' The connection is closed on failure too. The error is shown rather than
                    ' rethrown, so the outer Fault logging is not triggered.
                    excelConnection.Close()
                    MsgBox("The import of accounts failed for the following reason:  " + imp_err.Message, CType(MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, MsgBoxStyle), "Import Failed")
                End Try
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try

    End Sub

    ''*********************************************************************************************
    '''* Procedure: tsbClose_Click
    ''*Purpose: Handles the Close toolbar button
    '''*
    ''*********************************************************************************************
    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        ' The Try body is empty, so this handler only records entry and elapsed time.
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try

    End Sub

End Class
