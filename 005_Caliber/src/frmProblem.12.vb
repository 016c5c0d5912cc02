' Turns the current maintenance problem's uninvoiced time-and-material entries into a maintenance
' company invoice, with a rendered document. The toolbar handler collects the entries and passes
' them to CreateMaintenanceCompanyInvoice, which groups them into line items and saves them.
' GenerateMaintenanceCompanyInvoiceDocument then renders the document through a print engine, on a
' background worker, behind a modal status form. If "print invoice only" is checked, the PDF is
' opened and attached to the problem. Otherwise a Caliber invoice is generated and linked line by
' line. Only after that are the entries marked invoiced.
Imports Common_Objects
Imports CaliberData
Imports CaliberPrinting
Imports CommonClasses
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports System.IO
Imports SharedObjects.Globals
Imports AlmeVo.Globals

Partial Public Class frmProblem
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Shown modally while bwPrepPrinting prepares the print job. WithEvents lets the form handle
    ''' its events.
    ''' </summary>
    Private WithEvents fStatus As frmStatus

    ''' <summary>
    ''' Needs a selected vendor, whose name and location make up the document title. Any failure
    ''' after the invoice is created is reported by message box rather than thrown.
    ''' </summary>
    Private Sub tsbTMCreateInvoice_Click(sender As Object, e As EventArgs) Handles tsbTMCreateInvoice.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim stw = System.Diagnostics.Stopwatch.StartNew()
        Try
            If cboVendors.SelectedItem Is Nothing Then
                MsgBox("You must first select a vendor. Please try again.", MsgBoxStyle.Exclamation, "No Vendor Selected")
                Exit Sub
            End If

            ' If the problem fails to save, the handler stops before any invoice record is
            ' written.
            If Not SaveProblem(False) Then Exit Sub

            Dim tms As New ArrayList, tms1 As TimeMaterialEntry, eMsg As String = ""
            ' Each grid row must carry its TimeMaterialEntry in Tag. Only entries not yet invoiced
            ' are gathered.
            For Each r In dgTM.AllRows
                tms1 = r.Tag
                If tms1.Invoiced = False Then tms.Add(tms1)
            Next

            ' With no uninvoiced entries, the handler returns quietly without a message.
            If tms.Count <= 0 Then Exit Sub

            ' mciInvoice receives its data only on the Caliber branch, from
            ' GenerateCaliberInvoice.
            Dim mci As New MaintenanceCompanyInvoice, bin() As Byte = Nothing, mciInvoice As APClasses.Invoice = New APClasses.Invoice(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr.RefID)
            Dim docFilePath As String = ""
            If CreateMaintenanceCompanyInvoice(tms, mci, eMsg) Then
                ' If document generation fails and the user continues, bin can stay Nothing and
                ' docFilePath stay empty, so upload and attachment are skipped later.
                If Not GenerateMaintenanceCompanyInvoiceDocument(mci, bin, eMsg, docFilePath) Then
                    Dim AnswerMovePrompt As MsgBoxResult = MsgBox("Failed to generate the Maintenance Company invoice for the following reason:  " & eMsg & vbNewLine & vbNewLine & "Do you want to continue anyway?", vbQuestion + vbYesNo, "Maintenance Company Invoice Failed")
                    If AnswerMovePrompt = vbNo Then Exit Sub
                End If

                ' Print-only branch: no Caliber invoice is made, and the document is attached to
                ' the problem itself.
                If chkPrintInvoiceOnly.Checked = True Then
                    ' The PDF path comes from the RTF path by swapping the extension, e.g.
                    ' C:\t\inv.rtf becomes C:\t\inv.pdf.
                    Shell("explorer.exe """ & docFilePath.Replace(".rtf", ".pdf") & """", AppWinStyle.NormalFocus, False, -1)

                    ' A failed upload still goes on to create the Document record below.
                    If bin IsNot Nothing AndAlso bin.Length > 0 Then
                        If Not Globals.DT.UploadObject(bin, "MaintenanceCompanyInvoices", "MCInvoiceID", "DocBLOB", mci.MCInvoiceID, eMsg) Then MsgBox("Failed to store the invoice document for the following reason:  " & eMsg, MsgBoxStyle.Exclamation, "Document Upload Failed")

                        ' eMsg is cleared so the Document save does not start with upload error
                        ' text.
                        Dim doc As New Document : eMsg = ""
                        doc.CreatedBy = gUsr.RefID
                        doc.AddedBy = gUsr.FirstName & " " & gUsr.LastName
                        doc.DocTitle = DirectCast(cboVendors.SelectedItem, ClientVendor).CompanyName & IIf(DirectCast(cboVendors.SelectedItem, ClientVendor).Location <> "", " - " & DirectCast(cboVendors.SelectedItem, ClientVendor).Location, "") & " Invoice"
                        doc.DocPath = docFilePath.Replace(".rtf", ".pdf")
                        doc.Extension = "pdf"
                        doc.ItemID = curProblem.ProblemID
                        doc.ItemType = AlmeVo.Enums.ObjectTypes.MaintenanceProblem
                        doc.Bin = bin
                        doc.State = AlmeVo.Enums.ObjectStates.Active
                        doc.Save(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr), eMsg)
                    End If

                    ' Entries are marked invoiced only after the invoice records exist. A failed
                    ' Save shows its own error, and the success message is then left out.
                    Dim tmSaveFailed As Boolean = False
                    For Each tm As TimeMaterialEntry In tms
                        tm.Invoiced = True : If Not tm.Save(eMsg) Then tmSaveFailed = True
                    Next

                    ' The grid reloads even when an entry save failed, so it shows the flags that
                    ' did persist.
                    LoadTimeMaterialsEntries()
                    If tmSaveFailed Then Exit Sub
                    MsgBox("Maintenance Company invoice records were created successfully.", MsgBoxStyle.Information, "Invoice Records Created Successfully") : Exit Sub
                Else
                    ' GenerateCaliberInvoice fills mciInvoice, including its InvoiceID and
                    ' LineItems.
                    If GenerateCaliberInvoice(mci, mciInvoice, bin, eMsg) Then
                        mci.CaliberInvoiceID = mciInvoice.InvoiceID
                        ' Line items are paired by position. With 3 maintenance lines and 2
                        ' Caliber lines, the third keeps no CaliberLineItemID.
                        For x As Integer = 0 To mci.LineItems.Count - 1
                            If mciInvoice.LineItems.Count > x Then
                                DirectCast(mci.LineItems(x), MaintenanceCompanyInvoiceLineItem).CaliberLineItemID = DirectCast(mciInvoice.LineItems(x), APClasses.InvoiceLineItem).LineItemID
                            End If
                        Next
                        ' A second save stores the Caliber links. A failure does not stop the
                        ' steps below, but it suppresses the success message.
                        Dim bSaveFailed As Boolean = Not mci.Save(eMsg)

                        If bin IsNot Nothing AndAlso bin.Length > 0 Then
                            If Not Globals.DT.UploadObject(bin, "MaintenanceCompanyInvoices", "MCInvoiceID", "DocBLOB", mci.MCInvoiceID, eMsg) Then MsgBox("Failed to store the invoice document for the following reason:  " & eMsg, MsgBoxStyle.Exclamation, "Document Upload Failed")

                            Dim doc As New Document : eMsg = ""
                            doc.CreatedBy = gUsr.RefID
                            doc.AddedBy = gUsr.FirstName & " " & gUsr.LastName
                            doc.DocTitle = DirectCast(cboVendors.SelectedItem, ClientVendor).CompanyName & IIf(DirectCast(cboVendors.SelectedItem, ClientVendor).Location <> "", " - " & DirectCast(cboVendors.SelectedItem, ClientVendor).Location, "") & " Invoice"
                            doc.DocPath = docFilePath.Replace(".rtf", ".pdf")
                            doc.Extension = "pdf"
                            ' Unlike the print-only branch, the document here is attached to the
                            ' Caliber invoice, not the problem.
                            doc.ItemID = mciInvoice.InvoiceID
                            doc.ItemType = AlmeVo.Enums.ObjectTypes.InvoiceRead
                            doc.Bin = bin
                            doc.State = AlmeVo.Enums.ObjectStates.Active
                            doc.Save(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr), eMsg)
                        End If

                        ' The temporary RTF is deleted only on this branch, and a failed delete is
                        ' ignored.
                        If File.Exists(docFilePath) Then
                            Try
                                File.Delete(docFilePath)
                            Catch ex As Exception
                                'Should succeed in most cases!!!
                            End Try
                        End If

                        ' bSaveFailed collects both the invoice save result and every entry save
                        ' result.
                        For Each tm As TimeMaterialEntry In tms
                            tm.Invoiced = True : If Not tm.Save(eMsg) Then bSaveFailed = True
                        Next

                        LoadTimeMaterialsEntries()
                        If bSaveFailed Then Exit Sub
                        MsgBox("Maintenance Company invoice and Caliber invoice records were created successfully.", MsgBoxStyle.Information, "Invoice Records Created Successfully") : Exit Sub
                    Else
                        MsgBox("Failed to generate the Caliber invoice for the following reason:  " & eMsg, MsgBoxStyle.Exclamation, "Create Invoice Failed") : Exit Sub
                    End If
                End If
            Else
                MsgBox("Failed to create the Maintenance Company invoice for the following reason:  " & eMsg, MsgBoxStyle.Exclamation, "Create Invoice Failed") : Exit Sub
            End If
        Catch ex As Exception
            ' The fault is logged and rethrown, so the caller still sees the exception.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the invoice header and line items from the given entries, then saves it. The inner
    ''' Try turns exceptions into eMsg and a False result.
    ''' </summary>
    Private Function CreateMaintenanceCompanyInvoice(ar As ArrayList, ByRef mci As MaintenanceCompanyInvoice, ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {ar, mci, eMsg}, False)
        Dim stw = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try
                Dim tm As TimeMaterialEntry, liFound As Boolean, salesTaxRate As Decimal = 0
                ' Default tax rate is the selected location's SalesTax, or 0 when no location is
                ' selected.
                If cboLocations.SelectedItem IsNot Nothing Then salesTaxRate = DirectCast(cboLocations.SelectedItem, TaxType).SalesTax

                'Load the line items here
                mci.LineItems.Clear() : mci.ClientID = curClient.ClientID : mci.InvoiceDate = Today : mci.ProblemID = curProblem.ProblemID
                ' LineItems and Amount are reset, so a reused invoice object is rebuilt rather
                ' than added to.
                mci.InvoiceNumber = GetMaintenanceCompanyInvoiceNumber(curClient.Code, mci.InvoiceDate) : mci.Amount = 0

                For Each tm In ar
                    liFound = False
                    Dim TheTaxRate As Decimal = salesTaxRate

                    ' Taxed labor uses the rate of the location whose Location equals tm.Location.
                    ' If none matches, the default rate stays.
                    If tm.Type = TimeMaterialEntry.TimeMaterialTypes.Labor And tm.SalesTax = True Then
                        For i = 0 To cboLocations.Items.Count - 1
                            If TypeOf (cboLocations.Items(i)) Is TaxType Then
                                If DirectCast(cboLocations.Items(i), TaxType).Location = tm.Location Then
                                    TheTaxRate = DirectCast(cboLocations.Items(i), TaxType).SalesTax : Exit For
                                End If
                            End If
                        Next
                    End If

                    For Each mcLineItem As MaintenanceCompanyInvoiceLineItem In mci.LineItems
                        ' Entries merge when part number, category and type all match.
                        If mcLineItem.Code = tm.PartNumber And mcLineItem.CategoryID = tm.CategoryID And mcLineItem.Type = tm.Type Then
                            ' Merged entries add to TotalAmount and Quantity, but AmountPer takes
                            ' the value of the last entry merged.
                            mcLineItem.TotalAmount += tm.TotalCost : mcLineItem.AmountPer = tm.UnitCost : mcLineItem.Quantity += tm.Quantity : mcLineItem.Details.Add(tm.TMID)
                            ' The line date ends up as the latest date among its merged entries.
                            If mcLineItem.LineDate < tm.Date Then mcLineItem.LineDate = tm.Date
                            ' The rate is a percentage: a TotalCost of 50 at rate 8 adds 4.
                            If tm.SalesTax Then mcLineItem.TaxAmount += (tm.TotalCost * TheTaxRate) / 100
                            liFound = True : Exit For
                        End If
                    Next

                    If liFound = False Then
                        Dim newLI = New MaintenanceCompanyInvoiceLineItem
                        newLI.TotalAmount = tm.TotalCost : newLI.AmountPer = tm.UnitCost : newLI.Quantity = tm.Quantity : newLI.CategoryID = tm.CategoryID
                        ' Labor lines are described by category plus " - Labor". Other lines use
                        ' the entry's own description.
                        newLI.Code = tm.PartNumber : newLI.Description = IIf(tm.Type = TimeMaterialEntry.TimeMaterialTypes.Labor, tm.Category & " - Labor", tm.Description) : newLI.Details.Add(tm.TMID)
                        newLI.LineDate = tm.Date
                        If tm.SalesTax Then newLI.TaxAmount = (tm.TotalCost * TheTaxRate) / 100
                        newLI.Type = tm.Type
                        mci.LineItems.Add(newLI)
                    End If

                    ' Amount sums TotalCost before tax. Tax is held only per line in TaxAmount.
                    mci.Amount += tm.TotalCost
                Next

                ' The save comes before document generation, which puts mci.MCInvoiceID into the
                ' print job.
                If mci.Save(eMsg) = False Then Return False Else Return True
            Catch ex As Exception
                eMsg = ex.Message : Return False
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Function

    ''' <summary>
    ''' Looks up the template, asks for an invoice comment, and queues a single print job. It waits
    ''' on the status dialog while the worker prepares it, then converts the first document to PDF
    ''' and reads its bytes into bin.
    ''' </summary>
    Private Function GenerateMaintenanceCompanyInvoiceDocument(ByRef mci As MaintenanceCompanyInvoice, ByRef bin() As Byte, ByRef eMsg As String, ByRef DocFilePath As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {mci, bin, eMsg, DocFilePath}, False)
        Dim stw = System.Diagnostics.Stopwatch.StartNew()
        Try
            Dim eM As String = "" : Dim pjiTemplateID As Integer = 0, pjiTemplateName As String = ""

            ' A failed template lookup returns False, and the caller asks whether to continue.
            If Not GetMaintenanceCompanyTemplate(pjiTemplateID, pjiTemplateName, eM, eMsg) Then Return False
            ' InputBox returns an empty string on Cancel, so the description is simply blank.
            Dim lineItemCount As Integer = mci.LineItems.Count, maintenanceCompanyInvoiceComment As String = InputBox("What comment would you like to add to this invoice (if any)?", "Invoice Comment", "")
            mci.Description = maintenanceCompanyInvoiceComment

            Dim pji As New PrintLetterJobItem
            ' pjItems is cleared so that only this invoice is prepared. Tag hands the invoice
            ' object itself to the print job.
            pjItems.Clear() : pji.JobItemType = AlmeVo.Enums.ObjectTypes.MaintenanceCompanyInvoice : pji.ID = mci.MCInvoiceID : pji.ActionID = mci.ProblemID : pji.TemplateID = pjiTemplateID : pji.TemplateName = pjiTemplateName
            pji.ClientID = curClient.ClientID : pji.GroupID = curGroup.ID : pji.Tag = mci
            ' A fresh PrintEngine and BackgroundWorker are made on each call. The worker starts
            ' before the dialog opens.
            pjItems.Add(pji) : cppe = New PrintEngine : bwPrepPrinting = New BackgroundWorker : bwPrepPrinting.RunWorkerAsync()
            ' ShowDialog blocks until the status form closes, so bPrintPrepSuccess and cppe are
            ' read only after preparation ends.
            fStatus = New frmStatus("Preparing to generate this invoice document.", True, False, False) : fStatus.ShowDialog()

            If bPrintPrepSuccess AndAlso cppe.Documents.Count > 0 Then
                For Each pd As CaliberPrinting.PrintDocument In cppe.Documents
                    ' The format argument 2 is passed as given. A failed conversion shows eMsg and
                    ' leaves bin as it was.
                    If Not SaveRTFDocumentAs(pd.FilePathRTF, pd.FilePathPDF, 2, eMsg) Then
                        MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                    Else
                        GetBinObject(pd.FilePathPDF, bin, eMsg)
                    End If
                    ' DocFilePath is set even when conversion failed. Only the first prepared
                    ' document is used.
                    DocFilePath = pd.FilePathRTF : Exit For
                Next
            End If

            ' True is returned even when nothing was prepared. bin and DocFilePath then stay
            ' empty, and the caller skips the upload.
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Function

End Class
