' Builds and delivers an escrow status letter for the current unit account. The click handler
' picks an escrow document template, collects custom field values and delivery options, and can
' call GenerateLedgerFile to attach a PDF owner ledger. It then starts the document worker, waits
' on a modal status dialog, and prints, emails, archives and records what was delivered. The two
' methods share form-level state: TemplateID, arFieldCodeValues and ClosingDate are set before the
' worker starts, and pe.Documents and EDError are read once the status dialog returns. Both
' methods log entry, elapsed time and faults, and rethrow whatever reaches their outer handler.
Imports System.ComponentModel
Imports System.IO
Imports CaliberData.Documents
Imports CaliberPrinting
Imports CommonClasses
Imports CommonObjects
Imports Common_Objects
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports EmailLibrary
Imports EmailLibrary.Classes
Imports AlmeVo
Imports AlmeVo.Enums
Imports LoggingService
Imports Reports
Imports ReportGenUtility

Partial Public Class frmRentalOwnerAccounts
    Inherits ToolboxBase

    Private Sub bbiStatusLetter_Click(sender As Object, e As ItemClickEventArgs) Handles bbiStatusLetter.ItemClick
        ' The method is found by reflection using its exact parameter types, so the entry, fault
        ' and timing records are tied to this handler; the same lookup is repeated in Catch and
        ' Finally, so a rename or signature change must update all three.
        MethodTimeLogger.Enter(GetType(frmRentalOwnerAccounts).GetMethod("bbiStatusLetter_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(ItemClickEventArgs)}, Nothing), "Rental Group Dashboard.Owner Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim ds As New DataSet
            Dim sMsg As String = ""
            Dim nCount As Integer = 0
            Dim sTemplateName As String = ""
            Dim ssql As String

            'get all escrow doc templates
            ssql = "EXEC LoadTemplates " & xNullFunctions.iNull(Template.TemplateTypes.EscrowDoc, 1, True)
            ' SelectFill returns True and fills table "T" on success; on False, sMsg holds the
            ' error shown in the final Else branch.
            If DT.SelectFill(ssql, "T", ds, sMsg) = True Then
                nCount = ds.Tables("T").Rows.Count
                If nCount > 0 Then
                    If nCount = 1 Then
                        'only 1 template set up (most likely an 'Escrow Doc Template')
                        'so use that as the default
                        TemplateID = CInt(ds.Tables("T").Rows(0).Item("TemplateID"))
                        sTemplateName = CStr(ds.Tables("T").Rows(0).Item("Name"))
                    Else
                        ' With two or more templates the user picks one; cancelling exits before
                        ' TemplateID is assigned.
                        Dim f As New frmSelectTemplate
                        f.LoadTemplates(0, Template.TemplateTypes.EscrowDoc)
                        If f.ShowDialog <> DialogResult.OK Then Exit Sub

                        TemplateID = CType(f.cboTemplates.SelectedItem, Template).TemplateID
                        sTemplateName = CType(f.cboTemplates.SelectedItem, Template).Name
                    End If
                Else
                    ' Zero templates blocks the feature entirely, before any dialog or worker is
                    ' started.
                    MsgBox("You must first set up an Escrow Documents template before you can use this feature.  See 'Management' menu, 'Templates' option for details.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "No Escrow Documents Templates")
                    Exit Sub
                End If

                ' TemplateID is a form member rather than a local, so whatever runs later reads
                ' this value; zero skips all generation without a message.
                If TemplateID <> 0 Then

                    ' A fresh DataSet keeps the "CFC" table apart from the template table "T"
                    ' loaded above.
                    ds = New DataSet

                    ' The list is rebuilt on every click so field values entered for a previous
                    ' letter never carry into this one.
                    arFieldCodeValues = New ArrayList
                    ' DISTINCT collapses duplicate link rows for the same code, and deleted codes
                    ' are excluded, so each active code linked to the template appears once.
                    ssql = "SELECT DISTINCT c.* " &
                        "FROM CustomFieldCodes c " &
                        "INNER JOIN LinkCustomFieldCodeToTemplate l ON c.FieldCodeID = l.CFCID " &
                        "WHERE c.IsDeleted = 0 AND l.TemplateID = " & xNullFunctions.iNull(TemplateID, 1, True)
                    ' If this query fails, the entry dialog is skipped and delivery goes ahead
                    ' with an empty value list and ClosingDate left unchanged; if it succeeds with
                    ' zero rows, the dialog still opens.
                    If DT.SelectFill(ssql, "CFC", ds, sMsg) = True Then

                        Dim f As New frmCustomFieldCodeUserEntry(ds.Tables("CFC"), CurrentUnitAccount.ID)
                        If f.ShowDialog <> DialogResult.OK Then Exit Sub

                        ' Each grid row carries its CustomFieldCode in Tag, and the text typed in
                        ' the value column becomes that code's CurrentValue.
                        For Each drow As DataGridViewRow In f.dgMain.Rows
                            Dim cf As Common_Objects.CustomFieldCode = CType(drow.Tag, Common_Objects.CustomFieldCode)
                            cf.CurrentValue = CStr(drow.Cells(f.colValue.Index).Value)
                            arFieldCodeValues.Add(cf)
                        Next
                        ' ClosingDate is kept as text in the short date format of the current
                        ' culture.
                        ClosingDate = f.dpClosingDate.Value.ToShortDateString
                    End If

                    ' Cancelling the delivery options dialog ends the command without generating
                    ' anything.
                    Dim frm As New frmEDDeliveryOptions
                    If frm.ShowDialog = DialogResult.OK Then

                        Dim bPrint As Boolean = frm.chkPrint.Checked
                        Dim bEmail As Boolean = frm.chkEmail.Checked
                        Dim sSendTos As String = frm.txtRecipients.Text
                        Dim bSaveInCaliber As Boolean = frm.chkAttach.Checked
                        Dim bLedger As Boolean = frm.chkLedger.Checked
                        Dim bViewEdit As Boolean = frm.chkViewEdit.Checked

                        Dim sAttachments As New List(Of String)
                        Dim printDialog1 As PrintDialog = Nothing
                        Dim sLedgerPath As String = ""

                        ' Attachment order is other attachments first, then the ledger PDF; when
                        ' emailing, the letter's own PDF is inserted at the front.
                        For Each item As String In frm.lstOtherAttachments.Items
                            sAttachments.Add(item)
                        Next

                        ' The printer is chosen before generation starts, so cancelling here costs
                        ' no document work.
                        If bPrint Then
                            printDialog1 = New PrintDialog
                            If printDialog1.ShowDialog <> DialogResult.OK Then Exit Sub
                        End If

                        ' GenerateLedgerFile returns an empty string on any failure, so the letter
                        ' is still sent, just without the ledger.
                        If bLedger Then
                            sLedgerPath = GenerateLedgerFile(CInt(frm.nudLookback.Value))
                            If sLedgerPath <> "" Then
                                sAttachments.Add(sLedgerPath)
                            End If
                        End If

                        'Ok, all options are selected
                        'run the background worker to load the document
                        bwLoadEscrowDoc = New BackgroundWorker
                        ' The worker starts before the status dialog opens; ShowDialog blocks this
                        ' handler until that dialog is closed.
                        bwLoadEscrowDoc.RunWorkerAsync()

                        fStatus = New frmStatus("Generating " & sTemplateName & ".", True, False, False)
                        fStatus.ShowDialog()
                        ' An empty document collection means generation produced nothing, which
                        ' leads to the EDError branch at the end.
                        If pe.Documents.Count > 0 Then

                            Dim sFileName As String = pe.Documents.Item(0).FilePathRTF
                            Dim DocID As Integer = 0
                            ' Splits the path at the last backslash, e.g. "C:\Docs\Letter.rtf"
                            ' gives sDir "C:\Docs\" and sNewFileName "Letter.rtf"; a path with no
                            ' backslash gives an empty sDir, which later skips the document
                            ' record.
                            Dim sDir As String = sFileName.Substring(0, sFileName.LastIndexOf("\") + 1)
                            Dim sNewFileName As String = sFileName.Substring(sFileName.LastIndexOf("\") + 1)

                            Dim printer As String = ""

                            ' View/edit happens before printing and emailing so that any edits
                            ' reach every output; a False return is treated as a cancel and stops
                            ' delivery, including archiving and logging.
                            If bViewEdit Then
                                If Not Functions.ViewEditDocument(sFileName, sMsg) Then
                                    MsgBox("Document cancelled by user.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Document Cancelled")
                                    Exit Sub
                                End If
                            End If

                            If bPrint Then
                                ' The chosen printer name is passed in both printer arguments.
                                printer = printDialog1.PrinterSettings.PrinterName

                                Functions.PrintRTFDocument(sFileName, printer, printDialog1.PrinterSettings.PrinterName, sMsg)
                            End If

                            If bEmail Then
                                ' The whole path is lowercased before ".rtf" is swapped, e.g.
                                ' "C:\Docs\Letter.RTF" becomes "c:\docs\letter.pdf".
                                Dim sPDFFilePath As String = sFileName.ToLower.Replace(".rtf", ".pdf")
                                Dim sToName As String = ""
                                Dim sFromName As String = ""
                                Dim sManagerName As String = ""
                                Dim sManagerEmail As String = ""
                                Dim sClientName As String = ""

                                ' The five string variables are passed in for the call to fill;
                                ' they feed the field codes given to the email library below.
                                Functions.GetEmailParameters(ObjectTypes.CalBill,
                                                   gCore.CurrentUnitAccount.PrimaryContact.ContactID,
                                                   gCore.CurrentClient.ClientID,
                                                   gCore.CurrentGroup.ID,
                                                   sToName,
                                                   sFromName,
                                                   sManagerName,
                                                   sManagerEmail,
                                                   sClientName)
                                ' The RTF is saved as a PDF at sPDFFilePath and placed first in
                                ' the attachments, so the letter leads the email.
                                Functions.SaveRTFDocumentAs(sFileName, sPDFFilePath, 2, sMsg)
                                sAttachments.Insert(0, sPDFFilePath)

                                Dim emailClass As New EmailLibrary.Email(
                                        New CaliberData.ConnectionParameters(
                                        DT.ConnectionString,
                                        DT.URL, DT.ConnectionType,
                                        SharedObjects.Globals.gUsr),
                                        EmailLibrary.Email.EmailProviders.Default)
                                ' This check chooses between the email library path, which takes a
                                ' cleaned recipient list, and the older Functions.SendEmail path,
                                ' which takes the raw semicolon string.
                                If EmailLibrary.Email.IsEmailBeta(
                                        New CaliberData.ConnectionParameters(
                                        DT.ConnectionString,
                                        DT.URL, DT.ConnectionType,
                                        SharedObjects.Globals.gUsr)) Then

                                    Dim SendTo As New List(Of String)

                                    'accepts list of emails from sSendTos splitter by ';'
                                    Dim sEmails As String() = sSendTos.Split(";"c)
                                    For idx As Integer = 0 To sEmails.Length - 1
                                        If sEmails(idx).Trim <> "" And Not SendTo.Contains(sEmails(idx)) Then
                                            SendTo.Add(sEmails(idx))
                                        End If
                                    Next

                                    Dim AttachmentList As New List(Of AttachmentHelper)
                                    For Each str As String In sAttachments
                                        AttachmentList.Add(New AttachmentHelper(str))
                                    Next
                                    Dim fields As New List(Of FieldCodeHelper)
                                    fields.AddRange(
                                        New FieldCodeHelper() {
                                            New FieldCodeHelper("[Name]", sFromName),
                                            New FieldCodeHelper("[Manager]", sManagerName),
                                            New FieldCodeHelper("[ManagerEmail]", sManagerEmail),
                                            New FieldCodeHelper("[ClientName]", sClientName),
                                            New FieldCodeHelper("[WONum]", ""), 'empty fieldcodes so they won't trigger Email Check
                                            New FieldCodeHelper("[WorkOrderNumber]", ""), 'empty fieldcodes so they won't trigger Email Check
                                            New FieldCodeHelper("[ViolationNumber]", "") 'empty fieldcodes so they won't trigger Email Check
                                        })

                                    ' The email is sent as a form letter with attachments and tied
                                    ' to the current unit account's ID.
                                    emailClass.SendEmail(
                                        EmailLibrary.Email.EmailSettingTypes.FormLetterWAttachment,
                                        False,
                                        SendTo,
                                        Nothing,
                                        AttachmentList,
                                        "",
                                        "",
                                        sMsg,
                                        fields,
                                        Nothing,
                                        False,
                                        AlmeVo.Enums.ObjectTypes.UnitAccount,
                                        gCore.CurrentUnitAccount.ID,
                                        Nothing)
                                Else
                                    Functions.SendEmail(sSendTos, Functions.GetEmailAddressFromUserID(SharedObjects.Globals.gUsr.RefID), CStr(SharedObjects.Globals.gUsr.DisplayFL), New ArrayList, sAttachments, EmailFactory.Email.Setting.EmailSettingTypes.FormLetterWAttachment, sMsg)
                                End If
                            End If

                            ' Archiving runs for every delivered letter whatever options were
                            ' chosen; DocID goes in as 0 and its value afterwards is what the
                            ' transaction row records as PDocID.
                            Functions.SaveDocToArchive1(sDir, sNewFileName, 0, ObjectTypes.EscrowDoc, CurrentUnitAccount.ID, ObjectTypes.EscrowDocTemplate, TemplateID, DocID, sMsg)
                            If bSaveInCaliber And sDir.Trim <> "" And sNewFileName.Trim <> "" Then
                                Dim da As New CommonClasses.Document
                                With da
                                    .AddedBy = CStr(SharedObjects.Globals.gUsr.DisplayFL)
                                    .CreatedBy = SharedObjects.Globals.gUsr.RefID
                                    .DocPath = sDir & sNewFileName
                                    .DocTitle = sTemplateName
                                    ' Extension keeps the dot, e.g. "Letter.rtf" gives ".rtf".
                                    .Extension = sNewFileName.Substring(sNewFileName.LastIndexOf("."))
                                    .ItemID = CurrentUnitAccount.ID
                                    .ItemType = ObjectTypes.UnitAccount
                                    .State = ObjectStates.Saved
                                    ' A unique name is derived from DocPath before saving the
                                    ' document record against the unit account.
                                    .CreateUniqueName(.DocPath)
                                    .Save(
                                        New CaliberData.ConnectionParameters(
                                            DT.ConnectionString,
                                            DT.URL,
                                            DT.ConnectionType,
                                            SharedObjects.Globals.gUsr),
                                        sMsg
                                    )
                                End With
                            End If

                            Dim EscrowID As Integer = 0

                            Dim delieveryType As Integer
                            ' Codes follow the comment below; with neither print nor email ticked,
                            ' the Integer keeps its default of 0, the print code.
                            If bPrint And bEmail Then
                                delieveryType = 2
                            ElseIf bEmail Then
                                'sql delivery method types are - Print : 0, Email : 1, Both : 2
                                delieveryType = 1
                            ElseIf bPrint Then
                                delieveryType = 0
                            End If

                            ' One transaction row is written per delivery, holding the recipient
                            ' text whether or not email was chosen; text values go through sNull
                            ' and numbers through iNull before being concatenated into the SQL.
                            ssql = "INSERT INTO EscrowDocsTransactions " &
                                    "(PDocID, UnitAccountID, AccountNumber, UnitAddress, Preparer, TemplateID, DeliveryMethod, Email, CreatedBy) " &
                                    "VALUES " &
                                    "(" & xNullFunctions.iNull(DocID, 1, True) & ", " &
                                    xNullFunctions.iNull(CurrentUnitAccount.ID, 1, True) & ", " &
                                    xNullFunctions.sNull(CurrentUnitAccount.AccountNumber, 1, True) & ", " &
                                    xNullFunctions.sNull(CurrentUnitAccount.Unit.AddressShort, 1, True) & ", " &
                                    xNullFunctions.sNull(SharedObjects.Globals.gUsr.DisplayFL, 1, True) & ", " &
                                    xNullFunctions.iNull(TemplateID, 1, True) & ", " &
                                    xNullFunctions.iNull(delieveryType, 1, True) & ", " &
                                    xNullFunctions.sNull(sSendTos, 1, True) & ", " &
                                    xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ")"

                            ' InsertUnique runs the insert and places the new row's ID in
                            ' EscrowID.
                            DT.InsertUnique(ssql, sMsg, EscrowID)

                            MsgBox("Delivery of " & sTemplateName & " is completed.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Escrow Document Delivery")

                        Else
                            ' When EDError is empty, the command ends with no message at all.
                            If EDError <> "" Then MsgBox("The escrow document failed for the following reason:  " & EDError, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Escrow Document Failed")
                            Exit Sub

                        End If
                    End If
                End If

            Else
                ' The template list could not be loaded; sMsg holds the data layer's reason.
                MsgBox(sMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Template Loading Error")
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmRentalOwnerAccounts).GetMethod("bbiStatusLetter_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(ItemClickEventArgs)}, Nothing), ex)
            ' The fault is logged first, then rethrown unchanged so the caller still sees the
            ' original exception.
            Throw
        Finally
            sw.Stop()
            ' Finally runs on every Exit Sub as well, so elapsed time is logged for cancelled runs
            ' too.
            MethodTimeLogger.Log(GetType(frmRentalOwnerAccounts).GetMethod("bbiStatusLetter_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(ItemClickEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a PDF ledger for CurrentUnitAccount that starts on the first day of the month
    ''' lookback months back, and returns its path, or an empty string when any step fails.
    ''' </summary>
    Private Function GenerateLedgerFile(lookback As Integer) As String
        MethodTimeLogger.Enter(GetType(frmRentalOwnerAccounts).GetMethod("GenerateLedgerFile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Integer)}, Nothing), "Rental Group Dashboard.Owner Accounts", New Object() {lookback}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim sReportPath As String = ""

            Dim ssql As String
            Dim soptions As String
            Dim sMsg As String = ""
            ' This inner Try turns any exception into an empty result, so a ledger failure never
            ' aborts the letter being sent.
            Try
                Dim Address1 As String = ""
                Dim Address2 As String = ""
                Dim UnitNumber As String = ""
                Dim UnitAddressShortCityStateZip As String = ""
                Dim sMailName As String = ""
                Dim sMailAddress1 As String = ""
                Dim sMailAddress2 As String = ""
                Dim sMailUnitNumber As String = ""
                Dim sMailAddressShortCityStateZip As String = ""

                ' The property address comes from the unit; a unit number of "0" is treated the
                ' same as no unit number.
                If CurrentUnitAccount.Unit IsNot Nothing Then
                    If CurrentUnitAccount.Unit.Address1 <> "" Then Address1 = CurrentUnitAccount.Unit.Address1
                    If CurrentUnitAccount.Unit.Address2 <> "" Then Address2 = CurrentUnitAccount.Unit.Address2
                    If CurrentUnitAccount.Unit.UnitNumber <> "" And CurrentUnitAccount.Unit.UnitNumber <> "0" Then UnitNumber = CurrentUnitAccount.Unit.UnitNumber
                    ' The comma appears only when both city and state are present, and two spaces
                    ' precede the zip: "Springfield", "IL", "62701" gives "Springfield, IL
                    ' 62701", and with no city it gives "IL  62701".
                    UnitAddressShortCityStateZip = CurrentUnitAccount.Unit.City & IIf(CurrentUnitAccount.Unit.City <> "" And CurrentUnitAccount.Unit.State <> "", ", ", "") & CurrentUnitAccount.Unit.State & "  " & CurrentUnitAccount.Unit.Zip
                End If

                ' The mailing name and address come from the primary contact; they stay empty when
                ' there is none.
                If CurrentUnitAccount.PrimaryContact IsNot Nothing Then
                    If CurrentUnitAccount.PrimaryContact.DisplayName <> "" Then sMailName = CurrentUnitAccount.PrimaryContact.DisplayName
                    sMailAddress1 = CurrentUnitAccount.PrimaryContact.Address1
                    sMailAddress2 = CurrentUnitAccount.PrimaryContact.Address2
                    sMailUnitNumber = CurrentUnitAccount.PrimaryContact.UnitNumber
                    sMailAddressShortCityStateZip = CurrentUnitAccount.PrimaryContact.City & IIf(CurrentUnitAccount.PrimaryContact.City <> "" And CurrentUnitAccount.PrimaryContact.State <> "", ", ", "") & CurrentUnitAccount.PrimaryContact.State & "  " & CurrentUnitAccount.PrimaryContact.ZipCode
                End If

                soptions = ""
                ' The start date goes back lookback months and then snaps to day 1; a lookback of
                ' 3 taken on the 15th starts on the 1st of the month three months earlier, and 0
                ' starts on the 1st of this month.
                Dim sBalanceDate As Date = DateAdd(DateInterval.Month, -lookback, Today())
                sBalanceDate = New Date(sBalanceDate.Year, sBalanceDate.Month, 1)

                Dim TransactionCodeID As Integer
                Dim sTranCode As String = ""

                ssql = "EXEC GetDefaultTransAccountIDForClient " & xNullFunctions.iNull(CurrentUnitAccount.ClientID, 1, True)
                ' If the lookup fails, TransactionCodeID stays 0; account "1001" with ID 7 gives
                ' "1001-7", and a failed lookup gives "1001-0".
                DT.SelectScalarInteger(ssql, TransactionCodeID, sMsg)
                sTranCode = CurrentUnitAccount.AccountNumber & "-" & TransactionCodeID.ToString

                Dim sHeader As String = ""
                Dim sQuery As String
                Dim ARds As New DataSet
                sQuery = "EXEC LoadOwnerLedgerDataForEscrowDocs " & xNullFunctions.iNull(CurrentUnitAccount.ID, 1, True) & ", " & xNullFunctions.dNull(sBalanceDate, 1, True)
                ' Both the ledger rows and the opening balance must load; if either fails,
                ' sReportPath is still empty and the function returns "".
                If DT.SelectFill(sQuery, "ARTransactions", ARds, sMsg) Then

                    Dim lBalance As Decimal
                    sQuery = "EXEC GetBalanceForDefaultTAcctAsOfDate " & xNullFunctions.iNull(CurrentUnitAccount.ID, 1, True) & ", " & xNullFunctions.dNull(sBalanceDate, 1, True)
                    If DT.SelectScalarObject(sQuery, lBalance, "dec", sMsg) Then
                        Dim formatedBalance As String = Functions.FormatCurrency(lBalance, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")

                        Dim dtLedger As DataTable = ARds.Tables("ARTransactions")
                        ' Balance is a String column, so each Decimal total is stored as text in
                        ' the current culture's number format.
                        Dim col As DataColumn = New DataColumn("Balance", GetType(String))
                        Dim runningTotal As Decimal

                        runningTotal = lBalance

                        'add a balance column to the data
                        dtLedger.Columns.Add(col)
                        dtLedger.AcceptChanges()


                        ' The running total starts from the opening balance in the order the rows
                        ' arrive: opening 100 with amounts 25 and -40 gives 125 then 85; a null
                        ' Amount adds 0.
                        For Each row As DataRow In dtLedger.Rows
                            runningTotal += xNullFunctions.decNull(row.Item("Amount"), 0, True, Nothing)
                            row.Item("Balance") = runningTotal
                        Next
                        dtLedger.AcceptChanges()

                        'insert in balance as of start date line
                        Dim row1 As DataRow = dtLedger.NewRow()
                        row1.Item("Posting Date") = sBalanceDate
                        row1.Item("Posting Code") = ""
                        row1.Item("Description") = "Balance Forward"
                        row1.Item("Ref #") = ""
                        row1.Item("Amount") = System.DBNull.Value
                        row1.Item("Open Amount") = System.DBNull.Value
                        row1.Item("Balance") = lBalance
                        dtLedger.Rows.InsertAt(row1, 0)
                        dtLedger.AcceptChanges()

                        Dim report As TransactionHistoryReportED
                        Dim processmsg As String = ""

                        ' The report receives the finished table, the property and mailing address
                        ' parts, the account/transaction code, the client's legal name and the
                        ' formatted opening balance.
                        report = New TransactionHistoryReportED(
                            New CaliberData.ConnectionParameters(
                                DT.ConnectionString,
                                DT.URL,
                                DT.ConnectionType,
                                SharedObjects.Globals.gUsr),
                            dtLedger,
                            "Homeowner Transaction History",
                            UnitNumber,
                            sMailName,
                            Address1,
                            Address2,
                            sMailAddress1,
                            sMailAddress2,
                            sMailUnitNumber,
                            sMailAddressShortCityStateZip,
                            UnitAddressShortCityStateZip,
                            sTranCode,
                            Globals.gCore.CurrentClient.LegalName,
                            formatedBalance)

                        ' The HTML report must render first; on failure the message is shown and
                        ' no ledger is attached.
                        If Not report.RunHTMLReport(processmsg) Then
                            MsgBox(processmsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            GenerateLedgerFile = ""
                            Exit Function
                        End If
                        Dim html As String = report.ReportHTML

                        Try
                            If Not report Is Nothing Then
                                Dim pdfGenerator As New MassReportGenerator
                                ' sReportPath goes in empty and the converter's generated PDF path
                                ' is then used from it; a failed conversion shows processmsg and
                                ' returns "".
                                If Not pdfGenerator.ConvertReportToPDF(sReportPath, report, processmsg, False, False) Then
                                    MsgBox(processmsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                    GenerateLedgerFile = ""
                                    Exit Function
                                End If

                                ' The PDF is renamed to OwnerLedger.pdf in the same folder, so the
                                ' attachment has a fixed, readable name.
                                Dim newspath = sReportPath.Substring(0, sReportPath.LastIndexOf("\") + 1) & "OwnerLedger.pdf"

                                ' Any earlier OwnerLedger.pdf is removed first so the move can
                                ' succeed; a failed delete is ignored.
                                If System.IO.File.Exists(newspath) Then
                                    Try
                                        System.IO.File.Delete(newspath)
                                    Catch ex As Exception
                                    End Try
                                End If

                                Try
                                    ' If the move fails, the error is ignored and the originally
                                    ' generated path is returned instead.
                                    System.IO.File.Move(sReportPath, newspath)
                                    sReportPath = newspath
                                Catch ex As Exception

                                End Try
                            End If


                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            GenerateLedgerFile = ""
                            Exit Function
                        End Try
                    End If
                End If

                ' This is the renamed PDF, the generated path, or "" when a query failed.
                GenerateLedgerFile = sReportPath
            Catch ex As Exception
                GenerateLedgerFile = ""
                Exit Function
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmRentalOwnerAccounts).GetMethod("GenerateLedgerFile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Integer)}, Nothing), ex)
            ' Only exceptions that escape the inner Try reach this handler; they are logged and
            ' rethrown.
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmRentalOwnerAccounts).GetMethod("GenerateLedgerFile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Integer)}, Nothing), sw.ElapsedMilliseconds, "Rental Group Dashboard.Owner Accounts")
        End Try
    End Function


End Class
