' Builds and saves accounts-payable invoices from maintenance company invoices, reads documents
' into byte arrays, converts Word documents to uniquely named PDFs in the user's temp folder, and
' pulls summary data (prior invoice totals, knowledge-base names, recent notes) for a maintenance
' problem. The invoice builder reads form state (curClient, curProblem, the selected vendor in
' cboVendors) and may show modal dialogs, so it must run on the UI thread with a problem and
' vendor loaded. Every method follows the same pattern: log entry, time the body, log and rethrow
' faults, and log the elapsed time in Finally.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Word
Imports System.ComponentModel
Imports EO.Pdf
Imports AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam

Partial Class frmProblem
    Inherits DevExpress.XtraEditors.XtraForm


    Private Function GenerateCaliberInvoice(ByRef mci As Common_Objects.MaintenanceCompanyInvoice, ByRef inv As APClasses.Invoice, ByRef bin() As Byte, ByRef eMsg As String) As Boolean
        ' Every method in this class wraps its body this way: Enter records the arguments, the
        ' stopwatch measures the whole call, Fault logs any escaping exception before it is
        ' rethrown, and Log in Finally writes the elapsed milliseconds.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {mci, inv, bin, eMsg}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            ' The inner Try turns any exception into a False return with eMsg set to its message,
            ' so callers learn of failure through the return value rather than an exception.
            Try
                'Build APClasses.Invoice from Common_objects.MaintenanceCompanyInvoice passed in
                inv.APBasis = curClient.APBasis

                'Set Basic Fields
                inv.ClientID = mci.ClientID
                inv.ClientName = curClient.Name
                inv.InvoiceDate = mci.InvoiceDate
                inv.InvoiceNumber = mci.InvoiceNumber
                inv.PayeeID = curProblem.VendorID
                ' Requires a ClientVendor selected in cboVendors; with no selection, CType yields
                ' Nothing, reading CompanyName throws, and the inner Catch returns False.
                inv.PayeeName = CType(cboVendors.SelectedItem, ClientVendor).CompanyName
                inv.PayeeType = AlmeVo.Enums.ObjectTypes.Vendor
                inv.PONumber = curProblem.WorkOrderNumber
                inv.Received = True
                inv.ReceivedDate = Today
                inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Created)
                inv.APAccountID = curClient.APGLAccountID

                'Get Last PaymentGLAccountID Used on previous invoice for this client
                Dim sSql As String = ""
                sSql = "EXEC GetLastPaymentGLAccountForClient " & iNull(curClient.ClientID, 1, True)
                ' A zero result means no prior payment account was found for the client, which
                ' triggers the selection dialog below.
                Globals.DT.SelectScalarInteger(sSql, inv.PaymentGLAccountID1, eMsg)
                If inv.PaymentGLAccountID1 = 0 Then
                    'We have not paid this client,clientNumber combo before, so select one here.
                    Dim ds As New DataSet
                    sSql = "EXEC LoadPaymentGLAccounts " & iNull(inv.ClientID, 1, True)
                    Globals.DT.SelectFill(sSql, "Accounts", ds, eMsg)

                    Dim fSelectPaymentGLAccount As New Caliber.frmSelectPaymentAccount(ds)
                    ' The dialog is filled from the Accounts table; if it is cancelled,
                    ' PaymentGLAccountID1 stays 0.
                    If fSelectPaymentGLAccount.ShowDialog = Windows.Forms.DialogResult.OK Then
                        inv.PaymentGLAccountID1 = fSelectPaymentGLAccount.SelectedPaymentGL
                    End If
                    ' Building stops here when no payment account was picked, before any line
                    ' items are created or anything is saved.
                    If inv.PaymentGLAccountID1 = 0 Then
                        eMsg = "No Payment GL Account selected."
                        Return False
                    End If
                End If

                'Set Terms and PaymentTypeID
                inv.AcctTermID = CType(cboVendors.SelectedItem, ClientVendor).AcctTermsID
                inv.PaymentTypeID = CType(cboVendors.SelectedItem, ClientVendor).PaymentTypesAccepted

                'Calculate Due Date
                inv.DueDate = GetDueDate(inv.AcctTermID, inv.ReceivedDate)

                'Find Tax Amount on original invoice
                Dim taxAmount As Decimal = 0

                'Add Line Items
                For Each li As Common_Objects.MaintenanceCompanyInvoiceLineItem In mci.LineItems
                    'Create an invoice line item
                    Dim iLi As New APClasses.InvoiceLineItem(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)

                    'Attempt to find VendorCodeID
                    Dim ds As New DataSet
                    Dim dCode As String = ""
                    ' The line amount folds in tax, for example TotalAmount 100 and TaxAmount 8
                    ' give a line Amount of 108.
                    iLi.Amount = li.TotalAmount + li.TaxAmount 'This is for cases where the vendor bills subtotal + tax as one amount.
                    iLi.VendorCode = li.Code
                    ' These zeros are also what stays in place when the vendor code lookup returns
                    ' no rows.
                    iLi.VendorCodeID = 0 'Set ID & GL Account to 0, just in case.
                    iLi.CostCenterID = 0
                    iLi.ExpenseGLAccountID = 0
                    iLi.Description = IIf(li.Description = "", dCode, li.Description)
                    sSql = "EXEC GetVendorCodeDetails " & sNull(li.Code, 1, True) & ", " & iNull(inv.PayeeID, 1, True) & ", " & iNull(curClient.ClientID, 1, True)
                    If Globals.DT.SelectFill(sSql, "VC", ds, eMsg) Then
                        ' If the procedure returns more than one row, the values from the last row
                        ' win.
                        For Each dr As DataRow In ds.Tables("VC").Rows
                            iLi.VendorCodeID = iNull(dr("VendorCodeID"), 0, True)
                            dCode = sNull(dr("Description"), 0, True)
                            iLi.CostCenterID = iNull(dr("CostCenterID"), 0, True)
                            iLi.ExpenseGLAccountID = iNull(dr("ExpenseGLAccountID"), 0, True)
                        Next
                        ' When the source line has no description, the description from the vendor
                        ' code record is used instead.
                        If li.Description = "" Then iLi.Description = dCode

                        ' This branch also runs when the lookup succeeded but returned no rows,
                        ' because ExpenseGLAccountID stays at the 0 set above.
                        If iLi.ExpenseGLAccountID = 0 Then
                            'This is here only if the code was found, but expense account id was null on the vendorcode
                            If ds.Tables("ExpenseAccounts") Is Nothing Then
                                Dim myParamList As New ArrayList
                                myParamList.Add(BuildParam(OleDbType.Integer, curClient.ClientID, "@ClientID", ParameterDirection.Input, 0))
                                Dim parms() As OleDbParameter = myParamList.ToArray(GetType(OleDbParameter))
                                ' A failed load aborts the whole invoice with eMsg set by
                                ' ExecuteSPFill.
                                If Globals.DT.ExecuteSPFill("LoadInvoiceExpenseGLAccounts", parms, "ExpenseAccounts", ds, eMsg) = False Then
                                    Return False
                                End If
                            End If
                            'Get Expense GLAccountID
                            Dim fPmtGL As New Caliber.frmSelectPaymentAccount(ds.Tables("ExpenseAccounts"), iLi.Description)
                            If fPmtGL.ShowDialog = Windows.Forms.DialogResult.OK Then
                                iLi.ExpenseGLAccountID = fPmtGL.SelectedPaymentGL
                                'Attempt to fix this so if it happens again, we wont have to ask agian.
                                Dim parms(6) As OleDbParameter
                                parms(0) = BuildParam(OleDbType.Integer, inv.PayeeID, "@VendorID", ParameterDirection.Input, 0)
                                parms(1) = BuildParam(OleDbType.Integer, curClient.ClientID, "@ClientID", ParameterDirection.Input, 0)
                                parms(2) = BuildParam(OleDbType.VarChar, iLi.VendorCode, "@Code", ParameterDirection.Input, 50)
                                parms(3) = BuildParam(OleDbType.VarChar, iLi.Description, "@Description", ParameterDirection.Input, 200)
                                parms(4) = BuildParam(OleDbType.Integer, iLi.ExpenseGLAccountID, "@ExpenseGLAccountID", ParameterDirection.Input, 0)
                                parms(5) = BuildParam(OleDbType.Integer, iLi.CostCenterID, "@CostCenterID", ParameterDirection.Input, 0)
                                parms(6) = BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0)
                                ' The procedure name is bracketed as a quoted identifier. Details
                                ' saved for earlier line items are already written even if a later
                                ' line fails.
                                If Globals.DT.ExecuteSP("[SaveVendorCodeDetails]", parms, eMsg) = False Then
                                    Return False
                                End If
                            Else
                                'Cancelled by User.
                                eMsg = "No GL Account Selected"
                                Return False
                            End If
                        End If
                    End If
                    ' Every line item is flagged as a 1099 item, marked for creation, and tagged
                    ' with the problem's work order number.
                    iLi.Is1099Item = True
                    iLi.State = AlmeVo.Enums.ObjectStates.Create
                    iLi.WorkOrderNumber = curProblem.WorkOrderNumber
                    inv.LineItems.Add(iLi)
                    taxAmount += li.TaxAmount
                Next
                ' The header amount is the source invoice amount plus the summed line taxes, for
                ' example Amount 200 with line taxes 8 and 4 gives 212.
                inv.Amount = mci.Amount + taxAmount
                ' Save reports its own failure text through eMsg.
                If Not inv.Save(eMsg) Then
                    Return False
                End If
                Return True
            Catch ex As Exception
                eMsg = ex.Message
                Return False
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Function

    ''' <summary>Creates Bin object from doc path</summary>
    ''' <param name="DocPath">Doc Path</param>
    ''' <param name="bin">Bin object</param>
    ''' <param name="eMsg">Error messages</param>
    ''' <returns>True or False</returns>
    Function GetBinObject(DocPath As String, ByRef bin() As Byte, ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {DocPath, bin, eMsg}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            If IO.File.Exists(DocPath) = True Then
                'Open the file and verify that we can create a bin object from the file
                Try
                    Using Fs As New System.IO.FileStream(DocPath, IO.FileMode.Open, IO.FileAccess.Read)
                        ' ReDim with upper bound Length - 1 sizes the array to the file length; a
                        ' zero-length file gives an empty array.
                        ReDim bin(Fs.Length - 1)
                        Fs.Read(bin, 0, CInt(Fs.Length))
                        Fs.Close()
                    End Using
                Catch ex As Exception
                    ' When opening or reading the original fails, the file is copied beside it
                    ' with "tmp.pdf" appended to the full path, for example C:\docs\a.pdf becomes
                    ' C:\docs\a.pdftmp.pdf, and the copy is read instead.
                    Dim tmpFile As String = String.Concat(DocPath, "tmp.pdf")
                    IO.File.Copy(DocPath, tmpFile)
                    Try
                        Using tempFs As New System.IO.FileStream(tmpFile, IO.FileMode.Open, IO.FileAccess.Read)
                            ReDim bin(tempFs.Length - 1)
                            tempFs.Read(bin, 0, CInt(tempFs.Length))
                            tempFs.Close()
                        End Using
                    Finally
                        ' The temporary copy is deleted whether or not reading it succeeded; any
                        ' exception from the fallback reaches the outer Catch and is logged and
                        ' rethrown.
                        IO.File.Delete(tmpFile)
                    End Try
                End Try
                ' True means the file existed and was read; a missing file returns False without
                ' touching bin or eMsg.
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Function

    ''' <summary>Converts the Word document to a PDF in the temp folder and returns its file name</summary>
    ''' <param name="wdoc">Word document</param>
    ''' <param name="DocPath"> doc path</param>
    ''' <param name="Post2003">post 2003</param>
    ''' <returns>strings</returns>
    Private Function GetDocFileNameAfterConvertingToPDF(ByRef wdoc As Microsoft.Office.Interop.Word.Document, ByRef DocPath As String, Post2003 As Boolean) As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {wdoc, DocPath, Post2003}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Dim cDoc As String
        Try
            'Save Converted Doc
            cDoc = ""
            Dim notFound As Boolean = False
            Dim docStd As String
            docStd = ".pdf"
            ' The Temp folder under the user settings path is created if absent, and DocPath,
            ' passed ByRef, is overwritten so the caller receives that folder path.
            If Not IO.Directory.Exists(String.Concat(Globals.gUserSettingsPath, "Temp")) Then IO.Directory.CreateDirectory(String.Concat(Globals.gUserSettingsPath, "Temp"))
            DocPath = String.Concat(Globals.gUserSettingsPath, "temp\")
            Functions.MakeSurePathExists(DocPath)
            cDoc = "tempDoc" & docStd
            Dim ct As Integer = 1
            notFound = True
            ' Probes names starting at tempDoc1.pdf and increments the counter until a name is
            ' free, so with tempDoc1.pdf and tempDoc2.pdf present the result is tempDoc3.pdf; the
            ' value assigned before the loop is always replaced.
            Do While notFound = True
                cDoc = "tempDoc" & CStr(ct) & docStd
                If IO.File.Exists(DocPath & cDoc) = True Then
                    ct += 1
                Else
                    notFound = False
                End If
            Loop
            'save word as pdf
            Common_Objects.Globals.ConvertWordDocToPDF(wdoc, DocPath & cDoc)
            ' Only the bare file name is returned; callers combine it with the DocPath set above
            ' to get the full path.
            Return cDoc
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Function

    ''' <summary>Gets Previous amount</summary>
    ''' <param name="ClientID">Client ID </param>
    ''' <param name="VendorID">Vendor ID </param>
    ''' <param name="bThisWOOnly">This Wo Only</param>
    ''' <returns>decimal</returns>
    Private Function GetPreviousAmount(ClientID As Integer, VendorID As Integer, bThisWOOnly As Boolean) As Decimal
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {ClientID, VendorID, bThisWOOnly}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Dim errMsg As String = ""
            Dim Amt As Decimal = 0
            Dim whereClause As String = ""
            Dim query As String = ""
            ' With bThisWOOnly set, the sum is limited to invoices whose PONumber matches the work
            ' order number shown on the form.
            If bThisWOOnly Then
                whereClause = " AND PONumber = " & sNull(Me.txtWorkOrderNumber.Text, 1, True)
            End If
            ' Sums amounts of invoices that are neither voided nor deleted, for this client, paid
            ' to this vendor as a vendor payee.
            query = "SELECT SUM(Amount) FROM Invoices WHERE Voided = 0 AND IsDeleted = 0 AND ClientID = " & iNull(ClientID, 1, True) & " AND PayeeType = " & AlmeVo.Enums.ObjectTypes.Vendor & " AND PayeeID = " & iNull(VendorID, 1, True) & whereClause
            If Globals.DT.SelectScalarObject(query, Amt, "dec", errMsg) Then
                Return Amt
            Else
                ' A failed query yields 0, so callers cannot tell a failure from a zero total.
                Return 0
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Function

    ''' <summary>Gets Name of Category</summary>
    ''' <param name="kbCatName">KB CatName</param>
    ''' <param name="kbCatID">Kb CatID</param>
    ''' <returns>kb cat name</returns>
    Private Function GetKBCatName(kbCatName As String, kbCatID As Integer) As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {kbCatName, kbCatID}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Dim sSql As String = ""
            ' A non-empty name passed in is returned as is without querying; only an empty name
            ' triggers the lookup by ID.
            If kbCatName <> "" Then
                Return kbCatName
            Else
                Dim eMsg As String = ""
                sSql = "SELECT CategoryName FROM KBCategories WHERE KBCatID = " & iNull(kbCatID, 1, True)
                If Globals.DT.SelectScalarString(sSql, kbCatName, eMsg) Then
                    Return kbCatName
                Else
                    ' A failed lookup returns an empty string and the error text is discarded.
                    Return ""
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Function

    ''' <summary>Gets Name of Item</summary>
    ''' <param name="kbItemName">KB ItemName </param>
    ''' <param name="kbItemID">KB ItemID </param>
    ''' <returns>string</returns>
    Private Function GetKBItemName(kbItemName As String, kbItemID As Integer) As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {kbItemName, kbItemID}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Dim sSql As String = ""
            ' Same rule as GetKBCatName: a supplied name short-circuits the lookup and a failed
            ' lookup yields an empty string.
            If kbItemName <> "" Then
                Return kbItemName
            Else
                Dim eMsg As String = ""
                sSql = "SELECT ItemName FROM KBItems WHERE KBItemID = " & iNull(kbItemID, 1, True)
                If Globals.DT.SelectScalarString(sSql, kbItemName, eMsg) Then
                    Return kbItemName
                Else
                    Return ""
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Function

    ''' <summary>Gets Previously Notes from the list</summary>
    ''' <param name="ProblemID">Problem ID </param>
    ''' <returns>Notes of previously invoices list</returns>
    Private Function GetNotesSincePreviousInvoice(ProblemID As Integer) As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {ProblemID}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Dim sSql As String = ""
            Dim eMsg As String = ""
            Dim ds As New DataSet
            Dim sNotes As String = ""
            ' Selects notes on this problem with RefType 6 that are either board-visible or not
            ' internal-only, dated on or after the latest non-deleted invoice for the problem;
            ' when the problem has no non-deleted invoices, the count test passes and all such
            ' notes are returned.
            sSql = "SELECT Note FROM Notes WHERE RefID = " & iNull(ProblemID, 1, True) & " AND RefType = 6 AND (BoardMembersOK = 1 OR InternalViewOnly = 0) AND (NoteDate >= " & _
                    "(SELECT TOP 1 InvoiceDate FROM " & _
                    "MaintenanceCompanyInvoices WHERE ProblemID = " & iNull(ProblemID, 1, True) & " AND IsDeleted = 0 ORDER BY InvoiceDate DESC) " & _
                    "OR (SELECT COUNT(MCInvoiceID) FROM MaintenanceCompanyInvoices " & _
                    "WHERE ProblemID = " & iNull(ProblemID, 1, True) & " AND IsDeleted = 0) = 0)"
            If Globals.DT.SelectFill(sSql, "Notes", ds, eMsg) Then
                For Each dr As DataRow In ds.Tables("Notes").Rows
                    ' The first note starts the text and later notes are joined with a sentence
                    ' break, for example "Roof leak" then "Fixed." gives "Roof leak.  Fixed.", and
                    ' a following note is joined with only two spaces because the text already
                    ' ends in a period.
                    If sNotes = "" Then
                        sNotes = sNull(dr("Note"), 0, True).Trim
                    Else
                        sNotes &= IIf(sNotes.Trim.EndsWith("."), "  ", ".  ") & sNull(dr("Note"), 0, True).Trim
                    End If
                Next
                Return sNotes
            Else
                ' A failed query returns an empty string, the same as when no notes match.
                Return ""
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Function

End Class
