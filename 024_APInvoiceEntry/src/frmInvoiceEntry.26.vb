' Loads GL accounts into the line item grid's lookup editor, checks and starts saving an invoice,
' and builds a corporate invoice PDF from an RTF template. The GL load fills the shared
' arGLExpense and arGLExpenseIDS lists that back the "Expense GL Account" column of gvILIS. Saving
' checks the payment method, vendor and closed period, copies pending documents into curInvoice,
' then starts a BackgroundWorker and blocks behind a modal status dialog. CreateInvoicePDF uses
' LoadClients to find the corporate and current clients, fills the template, calls
' ConvertRTFToPDF, and attaches the result to both curInvoice and the uDocs control.
Imports APClasses.InvoiceEntry
Imports Common_Objects
Imports CaliberDocuments
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports StaticObjects
Imports System.ComponentModel
Imports APClasses.ComboValues
Imports AP.Invoices
Imports DevExpress.XtraEditors
Imports DevExpress.XtraRichEdit.Parser.Rtf
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraEditors.Mask
Imports Serilog
Imports System.IO
Imports DevExpress.XtraRichEdit
Imports CaliberPrinting
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Declarations "

#End Region

#Region " Load Methods "
    ''' <summary>
    ''' Refills the GL lookup for the current client. When chkAllAccountTypes is checked it hands
    ''' off to LoadAllGLAccounts and passes LoadingThreaded through. When curClientID is 0 or less
    ''' the lists and the column editor are left as they were.
    ''' </summary>
    Private Sub LoadExpenseGLAccounts(ByVal LoadingThreaded As Boolean)
        Try

            If chkAllAccountTypes.Checked Then
                LoadAllGLAccounts(LoadingThreaded)
                ' Exit Sub leaves from inside the Try, so the FsThemeFix call at the end of this
                ' method does not run on this path.
                Exit Sub
            Else
                If curClientID > 0 Then
                    Dim ds As New DataSet
                    Dim sError As String = ""
                    Dim sSQL As String = ""
                    Dim li As ListItem
                    Dim dr As DataRow

                    ' Refund invoices list income accounts in place of expense accounts, using the
                    ' same client parameter.
                    If curInvoice.Refund Then
                        sSQL = "EXEC LoadIncomeGLAccounts " & xNullFunctions.iNull(curClientID, 1, True)
                    Else
                        sSQL = "EXEC LoadExpenseGLAccounts " & xNullFunctions.iNull(curClientID, 1, True)
                    End If

                    ' A failed query is logged and reported but does not stop the method. With no
                    ' "GL" table, the lists below are cleared and the column gets an empty lookup.
                    If Not DT.SelectFill(sSQL, "GL", ds, sError) Then
                        _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).Error("{Error}", sError)
                        MessageBox_THREADSAFE(Me, "Unable to load GL accounts. " & sError, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                    ' Both lists are cleared and filled in the same loop, so the ID at index i of
                    ' arGLExpenseIDS belongs to the item at index i of arGLExpense.
                    arGLExpense.Clear()
                    arGLExpenseIDS.Clear()

                    If ds.Tables.Contains("GL") Then
                        ' Each item's text is "AccountNumber - AccountName" and its value is
                        ' AccountID. The separator is dropped when either part is empty, so "5100"
                        ' with "Repairs" gives "5100 - Repairs", while "5100" with an empty name
                        ' gives just "5100".
                        For Each dr In ds.Tables("GL").Rows
                            'If the next 100% starts messing with us, and we want to show EVERYTHING, but only show amounts to budgeted, um, just don't include the 
                            'first expression indicator...
                            li = New ListItem(xNullFunctions.sNull(dr("AccountNumber"), 0, True) & IIf(xNullFunctions.sNull(dr("AccountNumber"), 0, True) = "" Or xNullFunctions.sNull(dr("AccountName"), 0, True) = "", "", " - ") & xNullFunctions.sNull(dr("AccountName"), 0, True), xNullFunctions.iNull(dr("AccountID"), 0, True))
                            ' Tag records whether the account is budgeted, meaning Budgeted is
                            ' greater than 0. For example, Budgeted 0 gives False and Budgeted 2
                            ' gives True.
                            li.Tag = xNullFunctions.bNull(xNullFunctions.iNull(dr("Budgeted"), 0, True) > 0, 0, True)
                            li.ClientID = curClientID
                            arGLExpense.Add(li)
                            arGLExpenseIDS.Add(xNullFunctions.iNull(li.Value, 0, True))
                        Next
                    End If

                    ' The repository editor is rebuilt on each load so the grid column shows the
                    ' refreshed list. The Text and Value properties serve as its display and key
                    ' members.
                    gvILIS.Columns("Expense GL Account").ColumnEdit = BuildRepositoryLookupItem(arGLExpense, "Text", "Value", "GL Account", False)

                End If
            End If

        Catch ex As Exception
            ' Exceptions here are only logged and no message reaches the user.
            _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex, ex.Message)

        End Try

        FsThemeFix()
    End Sub

#End Region

#Region " Button Methods "

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns False only when a vendor is selected and that vendor is inactive. When nothing is
    ''' selected, the check passes.
    ''' </summary>
    Private Function ValidateVendors() As Boolean
        If cboVendors.SelectedItem IsNot Nothing Then
            If Not CType(cboVendors.SelectedItem, APClasses.InvoiceEntry.Vendor).IsActive Then
                MessageBox.Show(Me, "You can't modify the invoice if the vendor is inactive.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                FsThemeFix()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' The checks run in order: payment method, then vendor state when the vendor option is
    ''' checked, then the closed-period test. Each failure stops the save before the worker starts.
    ''' UpdateTotal runs before any document or save work.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            If cboPaymentMethods.SelectedItem Is Nothing Then
                MessageBox.Show(Me, "No payment method selected, save canceled.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                FsThemeFix()
                Exit Sub
            End If

            'ensure appropriate vendor active state
            If rVendor.Checked Then
                If Not ValidateVendors() Then
                    Exit Sub
                End If
            End If

            mbSaveAndNew = False

            UpdateTotal()
            SetTempButtonState(False)
            Try
                ' For an invoice not yet saved (InvoiceID 0 or less), each row's Tag in the
                ' document grid is added to curInvoice.Documents. A failure here is logged as a
                ' warning and the save continues.
                If curInvoice.InvoiceID <= 0 Then
                    Dim i As Integer
                    Dim doc As CommonClasses.Document
                    For i = 0 To uDocs.dgDocs.AllRows.Count - 1
                        doc = uDocs.dgDocs.AllRows(i).Tag
                        curInvoice.Documents.Add(doc)
                    Next
                End If

            Catch ex As Exception
                _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
            End Try

            ' The period check applies only to cash-basis invoices that are not fully paid and use
            ' payment method value -1 or -2. If the payment date falls in a closed payables period
            ' and ClosedPeriodMsgBox returns False, focus moves to the payment date and the save
            ' stops.
            If Not curInvoice.IsFullyPaid() And curInvoice.APBasis = AlmeVo.Enums.AccountingBasis.Cash Then
                If CType(cboPaymentMethods.SelectedItem, ListItem).Value = -1 Or CType(cboPaymentMethods.SelectedItem, ListItem).Value = -2 Then 'AP or CC
                    If Not CCSettings.AllowPostingToThisPeriod(curClientID, AlmeVo.Enums.ClosingTypes.PayableClosing, dtpPaymentDate.Value) Then
                        If Not ClosedPeriodMsgBox(Me, gUsr, False, "") Then
                            dtpPaymentDate.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            End If

            Dim bValidateAndPostToGL As Boolean = curInvoice.APBasis = AlmeVo.Enums.AccountingBasis.Cash And chkPostToGL.Checked

            ' The worker is started before ShowDialog, which blocks this handler until fStat
            ' closes.
            bwInvoiceSave = New BackgroundWorker()
            bwInvoiceSave.RunWorkerAsync()

            fStat = New frmStatus("Saving Invoice", True, False, False)
            fStat.ShowDialog()

            ' Documents are reloaded only if curInvoice is still set once the dialog has closed.
            If Not curInvoice Is Nothing Then
                LoadDocuments()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex, ex.Message)

        End Try
        FsThemeFix()
    End Sub

    ''' <summary>
    ''' Builds a list of code-to-value pairs, replaces each code in the RTF template text, writes
    ''' the RTF and a PDF to the user temp folder, and attaches the PDF as a new invoice document. A
    ''' missing client or a failed conversion shows an error and attaches nothing.
    ''' </summary>
    Private Sub CreateInvoicePDF()
        Dim sInvoiceTemplate As String = My.Resources.ResourceManager.GetObject("CorporateInvoiceTemplate").ToString()
        Dim docName As String
        Dim pdfPath As String
        Dim rtfPath As String

        Dim corpClient As Client
        Dim curClient As Client

        Dim updateClient = LoadClients()
        ' One loaded client must have MainModule 4 and one must match curClientID, otherwise no
        ' PDF is created.
        corpClient = updateClient.FirstOrDefault(Function(cl) cl.MainModule = 4)
        curClient = updateClient.FirstOrDefault(Function(cl) cl.ClientID = curClientID)
        If corpClient Is Nothing OrElse curClient Is Nothing Then
            MessageBox.Show(Me, "Unable to load the client information for the invoice.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim printEngine As PrintEngine = New PrintEngine()
        Dim customValues = New List(Of CustomFieldCode)

        Dim cust As CustomFieldCode

        ' Each Code is a literal placeholder text in the template, and every occurrence of it is
        ' replaced by CurrentValue.
        cust = New CustomFieldCode
        cust.Code = "CorporateName"
        cust.CurrentValue = corpClient.Name
        customValues.Add(cust)
        cust = New CustomFieldCode
        cust.Code = "CorporateStreetAddress"
        cust.CurrentValue = corpClient.BillingAddress1
        customValues.Add(cust)
        cust = New CustomFieldCode
        cust.Code = "CorporateCitySTZIP"
        ' City, state and zip are joined with ", ", for example "Springfield, IL, 62701".
        cust.CurrentValue = corpClient.BillingCity & ", " & corpClient.BillingState & ", " & corpClient.BillingZip
        customValues.Add(cust)
        cust = New CustomFieldCode
        cust.Code = "CorporatePhone"
        cust.CurrentValue = corpClient.BillingPhone
        customValues.Add(cust)
        cust = New CustomFieldCode
        cust.Code = "ClientName"
        cust.CurrentValue = curClient.Name
        customValues.Add(cust)
        cust = New CustomFieldCode
        cust.Code = "ClientStreetAddress"
        cust.CurrentValue = curClient.BillingAddress1
        customValues.Add(cust)
        cust = New CustomFieldCode
        cust.Code = "ClientCitySTZIP"
        cust.CurrentValue = curClient.BillingCity & ", " & curClient.BillingState & ", " & curClient.BillingZip
        customValues.Add(cust)
        cust = New CustomFieldCode
        cust.Code = "ClientPhone"
        cust.CurrentValue = curClient.BillingPhone
        customValues.Add(cust)
        cust = New CustomFieldCode
        cust.Code = "InvoiceNumber"
        cust.CurrentValue = txtInvoiceNumber.Text
        customValues.Add(cust)
        cust = New CustomFieldCode
        cust.Code = "InvoiceDate"
        ' The invoice date is written in yyyy-MM-dd form.
        cust.CurrentValue = dtpInvoiceDate.Value.ToString("yyyy-MM-dd")
        customValues.Add(cust)

        Dim totalAmount As Decimal = 0.0
        ' The bounds 0 To 7 are inclusive, so the loop fills placeholders 1 through 8. Grid rows
        ' after the eighth are neither printed nor counted in TotalDue.
        For lineCount = 0 To 7              'For corporate invoices, it's about 7 lines per page, editing template is fastest proven method
            Dim countString As String = (lineCount + 1).ToString()   'Creates a string similar to the line count. This is used to replace Y value in XY flag codes.
            ' Positions with no grid row get empty strings, so the template's placeholders for
            ' unused lines are blanked rather than left in the output.
            If gvILIS.GetRow(lineCount) IsNot Nothing Then
                ' The line item is read through the form's default indexer at the same index as
                ' the grid row.
                Dim invoiceLine As APClasses.InvoiceLineItem = Me(lineCount)
                cust = New CustomFieldCode
                cust.Code = "ItemDesc" & countString
                cust.CurrentValue = invoiceLine.Description
                customValues.Add(cust)
                cust = New CustomFieldCode
                cust.Code = "ItemQ" & countString
                cust.CurrentValue = invoiceLine.Quantity
                customValues.Add(cust)
                cust = New CustomFieldCode
                cust.Code = "ItemP" & countString
                cust.CurrentValue = invoiceLine.Amount
                customValues.Add(cust)
                cust = New CustomFieldCode
                cust.Code = "ItemT" & countString
                ' The line total is quantity times amount. For example, quantity 3 at 12.50 gives
                ' 37.50, and that amount is also added to totalAmount for TotalDue.
                cust.CurrentValue = invoiceLine.Quantity * invoiceLine.Amount
                customValues.Add(cust)
                totalAmount += invoiceLine.Quantity * invoiceLine.Amount
            Else
                cust = New CustomFieldCode
                cust.Code = "ItemDesc" & countString
                cust.CurrentValue = String.Empty
                customValues.Add(cust)
                cust = New CustomFieldCode
                cust.Code = "ItemQ" & countString
                cust.CurrentValue = String.Empty
                customValues.Add(cust)
                cust = New CustomFieldCode
                cust.Code = "ItemP" & countString
                cust.CurrentValue = String.Empty
                customValues.Add(cust)
                cust = New CustomFieldCode
                cust.Code = "ItemT" & countString
                cust.CurrentValue = String.Empty
                customValues.Add(cust)
            End If
        Next
        cust = New CustomFieldCode
        cust.Code = "TotalDue"
        cust.CurrentValue = totalAmount
        customValues.Add(cust)

        ' Replacements are applied in the order the pairs were added to the list.
        For Each flag As CustomFieldCode In customValues
            sInvoiceTemplate = sInvoiceTemplate.Replace(flag.Code, flag.CurrentValue)
        Next

        ' GUID file names keep each run's RTF and PDF from overwriting earlier files in the temp
        ' folder.
        rtfPath = Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "temp\" & Guid.NewGuid.ToString & ".rtf"
        File.WriteAllText(rtfPath, sInvoiceTemplate)
        pdfPath = Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "temp\" & Guid.NewGuid.ToString & ".pdf"
        ' ConvertRTFToPDF returns an empty string when the export throws, which is how failure is
        ' detected here.
        If ConvertRTFToPDF(rtfPath, pdfPath) = String.Empty Then
            MessageBox.Show(Me, "Unable to create the invoice PDF.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        docName = "CorporateInvoice.pdf"

        Dim sError As String = ""

        If Not docName = "" Then
            Dim adoc = New CommonClasses.Document
            Dim selectedRow As DataGridViewRow = New DataGridViewRow
            adoc.CreatedBy = gUsr.RefID
            adoc.AddedBy = gUsr.FirstName & " " & gUsr.LastName
            adoc.DocTitle = docName
            adoc.DocPath = pdfPath
            ' The extension is the text after the last dot, which is "pdf" here.
            adoc.Extension = pdfPath.Substring(pdfPath.LastIndexOf(".") + 1)
            adoc.ItemID = curInvoice.InvoiceID
            adoc.ItemType = AlmeVo.Enums.ObjectTypes.Invoice
            adoc.LoadBin(pdfPath, sError)
            ' The document is marked for insert and added both to curInvoice.Documents and to the
            ' uDocs control so that it appears in the list.
            adoc.State = AlmeVo.Enums.ObjectStates.Insert
            curInvoice.Documents.Add(adoc)
            uDocs.AddDocument(adoc, curInvoice)
        End If
    End Sub

    ''' <summary>
    ''' Loads the RTF file into a RichEditDocumentServer, links it to a PrintingSystem, and exports
    ''' it to pdfPath. Returns pdfPath on success; on any exception it logs the error and returns an
    ''' empty string. pdfPath is ByRef but is not reassigned.
    ''' </summary>
    Public Function ConvertRTFToPDF(ByVal rtfPath As String, ByRef pdfPath As String) As String
        Try
            Using rtfServer = New RichEditDocumentServer()
                rtfServer.LoadDocument(rtfPath, DocumentFormat.Rtf)
                Using ps As New DevExpress.XtraPrinting.PrintingSystem
                    Using newLink As DevExpress.XtraPrinting.PrintableComponentLink = New DevExpress.XtraPrinting.PrintableComponentLink(ps)
                        newLink.Component = rtfServer
                        newLink.ExportToPdf(pdfPath)
                    End Using
                End Using
            End Using
            Return pdfPath
        Catch ex As Exception
            _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex, ex.Message)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Always returns a list, never Nothing. It is empty when the query fails or throws, and the
    ''' error is logged when the query throws.
    ''' </summary>
    Public Function LoadClients() As List(Of Client)
        Dim ds As New DataSet
        Dim sError As String = ""
        Dim sSQL As String = ""
        Dim clients As List(Of Client) = New List(Of Client)
        Dim dr As DataRow
        Dim newCliItem As Client

        Try
            ' The user's RefID is passed to the procedure. Each returned row becomes a Client
            ' built with DT's connection settings and that RefID.
            sSQL = "EXEC LoadStub_Clients " & xNullFunctions.iNull(gUsr.RefID, 1, True)
            If DT.SelectFill(sSQL, "Clients", ds, sError) Then
                For Each dr In ds.Tables("Clients").Rows
                    newCliItem = New Client(dr, DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, True)
                    clients.Add(newCliItem)
                Next
                Return clients
            Else
                Return clients
            End If
        Catch ex As Exception
            sError = ex.Message
            _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex, ex.Message)
            Return clients
        End Try
    End Function

#End Region


End Class
