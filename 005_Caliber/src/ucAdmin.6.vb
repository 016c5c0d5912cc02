' Handles lockbox work and the admin dashboard's alert events. SaveReport turns an automation's
' report into a PDF, creates a report row through a stored procedure, then uploads the PDF bytes
' into that row. ManuallyMatchThisRecord fetches check images in a way that depends on the
' record's source, shows the match dialog, and writes the result back into the record passed
' ByRef. Each fAlerts handler looks up IDs with queries and selects the client's tree node. Some
' handlers load unit stubs into gCore before opening the account dashboard and a wizard, and
' others open a note form; all of them share DT, gUsr, gCore and fMain.
Imports AP___Vendor_Management.AP___Vendor_Management
Imports DataImport.DataImport
Imports Common_Objects
Imports CaliberData.CaliberData
Imports AlmeVo
Imports CommonClasses
Imports BelteLin
Imports MCBClasses.MCBClasses
Imports APVBCentralDispersing.CentralDispersing
Imports System.IO
Imports APVBCheckPrinting
Imports APApplicationLayer
Imports ThirdPartyPrinting.ThirdPartyPrinting
Imports CommonObjects.CommonObjects
Imports CaliberPrinting
Imports System.ComponentModel
Imports Alerts
Imports Hydra
Imports Validation
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports APVBCentralDispersing.APVendorDataMODULE
Imports Caliber.Base
Imports ControlsLib
Imports Integrations.Banking
Imports Integrations
Imports ZalnoTia
Imports APVBCheckPrinting.CheckPrinting
Imports System.Data.OleDb
Imports AP
Imports Newtonsoft.Json
Imports Notes
Imports SharedObjects

Partial Public Class ucAdmin
    Inherits ucBaseDashboard

    ''' <summary>
    ''' Returns True without uploading anything when ara.Report is Nothing. Otherwise the steps must
    ''' run in order: PDF conversion, then SaveLockboxReport to get a new ReportID, then the byte
    ''' upload keyed on that ID. Any failing step returns False with erMsg set.
    ''' </summary>
    Private Function SaveReport(ara As ARAutomation, bankID As Integer, itemCount As Integer, LockboxFileID As Integer, ByRef erMsg As String) As Boolean
        'Upload the report.
        Try
            Dim rpt As ReportBase = ara.Report
            If rpt IsNot Nothing Then
                'Convert the report to a PDF. If it isn't converted, then exit.
                Dim ReportGen As New ReportGenUtility.MassReportGenerator
                ' Starts empty and is opened below as the PDF file's path after conversion.
                Dim ReportLoc As String = ""
                If Not ReportGen.ConvertReportToPDF(ReportLoc, rpt, erMsg, False) Then
                    Return False
                End If

                'Save the report in the database. On error, exit.
                Dim NewDocumentID As Integer = 0
                ' The ArrayList is turned into a parameter array for ExecuteSP. @NewID is the
                ' output parameter, and it must stay last because its value is read by position
                ' after the call.
                Dim paramList As OleDbParameter() = New ArrayList() From
                        {
                            BuildParam(OleDbType.Date, Date.Today, "@PostingDate"),
                            BuildParam(OleDbType.Integer, bankID, "@BankID"),
                            BuildParam(OleDbType.Integer, itemCount, "@TransCount"),
                            BuildParam(OleDbType.Integer, LockboxFileID, "@LockboxFileID"),
                            BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"),
                            BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
                        }.ToArray(GetType(OleDbParameter))

                ' The stored procedure name is passed with brackets; erMsg from the data layer is
                ' prefixed so the caller sees which step failed.
                If Not DT.ExecuteSP("[SaveLockboxReport]", paramList, erMsg) Then
                    erMsg = "Unable to upload lockbox report: " & erMsg
                    Return False
                Else
                    ' Reads @NewID from the last array element, which is the ReportID the blob
                    ' upload below targets.
                    NewDocumentID = CInt(paramList(paramList.Length - 1).Value)

                    'Read the report file into a byte array.
                    Dim fs As New FileStream(ReportLoc, FileMode.Open, FileAccess.Read)
                    Dim f() As Byte
                    ' Sizes the buffer to the file length; for example, a 2048-byte PDF gives
                    ' indices 0 through 2047.
                    ReDim f((CInt(fs.Length)) - 1)
                    fs.Read(f, 0, fs.Length)
                    fs.Flush()
                    fs.Close()
                    fs = Nothing

                    ' Writes the bytes into the DocBLOB column of the LockboxReports row whose
                    ' ReportID is NewDocumentID, so it depends on the procedure having returned a
                    ' real ID.
                    If Not DT.UploadObject(f, "LockboxReports", "ReportID", "DocBLOB", NewDocumentID, erMsg) Then
                        erMsg = "Unable to upload lockbox report: " & erMsg
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception, including file access on ReportLoc, replaces erMsg with the exception
            ' text.
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Replaces whatever the caller's variable referenced with a new, empty table of 18 columns.
    ''' CreditAmount and GroupID are typed as String, and three names contain spaces ("Posting Code
    ''' ID", "Unit Account Number"), so code that fills or reads rows must use these exact names and
    ''' types.
    ''' </summary>
    Private Sub ConstructDataTable(ByRef table As DataTable)
        table = New DataTable
        Dim dc As DataColumn
        dc = New DataColumn("AccountNumber", GetType(String))
        table.Columns.Add(dc)
        dc = New DataColumn("CreditAmount", GetType(String))
        table.Columns.Add(dc)
        dc = New DataColumn("PostingDate", GetType(Date))
        table.Columns.Add(dc)
        dc = New DataColumn("Description", GetType(String))
        table.Columns.Add(dc)
        dc = New DataColumn("RefNumber", GetType(String))
        table.Columns.Add(dc)
        dc = New DataColumn("PostingCode", GetType(String))
        table.Columns.Add(dc)
        dc = New DataColumn("GroupID", GetType(String))
        table.Columns.Add(dc)
        dc = New DataColumn("ClientID", GetType(Integer))
        table.Columns.Add(dc)
        dc = New DataColumn("Client", GetType(String))
        table.Columns.Add(dc)
        dc = New DataColumn("Posting Code ID", GetType(String))
        table.Columns.Add(dc)
        dc = New DataColumn("TAcctID", GetType(Integer))
        table.Columns.Add(dc)
        dc = New DataColumn("Unit Account Number", GetType(String))
        table.Columns.Add(dc)
        dc = New DataColumn("DisplayName", GetType(String))
        table.Columns.Add(dc)
        dc = New DataColumn("LockboxCheckID", GetType(Long))
        table.Columns.Add(dc)
        dc = New DataColumn("LockboxCheckType", GetType(Integer))
        table.Columns.Add(dc)
        dc = New DataColumn("AttributeData", GetType(String))
        table.Columns.Add(dc)
        dc = New DataColumn("Grouped", GetType(Boolean))
        table.Columns.Add(dc)
        dc = New DataColumn("RecordID", GetType(Integer))
        table.Columns.Add(dc)
        table.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Returns True only when the match dialog is confirmed. The record then gets the chosen unit
    ''' account, client and account number, Matched is set and DoNotProcess is cleared. On cancel,
    ''' only DoNotProcess is copied from the dialog. Exceptions are shown in a message box and give
    ''' False.
    ''' </summary>
    Private Function ManuallyMatchThisRecord(bankId As Integer, ByRef lr As Common_Objects.LockboxRecord) As Boolean
        Try
            Dim er As String = ""
            Dim sQ As String = ""
            Dim frnt As Bitmap = Nothing
            Dim bck As Bitmap = Nothing

            ' Only the Banking, Jenark and ELMENIA sources fetch check images. For any other source
            ' frnt and bck stay Nothing, and the match dialog still opens without images.
            If lr.Source = Enums.LockboxSources.Banking Then
                'If this data is from the banking integration, then this is a lockbox record, get the check
                'from the banking integration.
                Dim AuthenticationKey As String = ""
                Dim AuthenticationSecret As String = ""
                Dim AuthenticationRedirect As String = ""
                ' The three authentication strings start empty and are then passed to the
                ' integration, so this call fills them for the given bank.
                CommonFunctions.GetPPBIAPIInfo(2, bankId, AuthenticationKey, AuthenticationSecret, AuthenticationRedirect)

                Dim quavenoInt As New QUAVENO.Integration(AuthenticationKey, AuthenticationSecret, AuthenticationRedirect)
                ' Front and back images are looked up by the record's LockboxID.
                quavenoInt.GetCheckImage(lr.LockboxID, frnt, bck)
            ElseIf lr.Source = Enums.LockboxSources.Jenark Then
                'If this data is from the banking integration, then this is a lockbox record, get the check
                'from the banking integration.
                Dim bkPart As Integrations.Banking.BankIntegrationPartner = CommonFunctions.GetBankIntegrationPartner(bankId)
                ' The stored record, reloaded by LockboxID, supplies the lockbox code, bank
                ' account number and external ID; the posting date still comes from the passed
                ' record.
                Dim lrecord As Common_Objects.LockboxRecord = CommonFunctions.GetLockboxRecord(lr.LockboxID)

                Dim bkIntegration As Integrations.Banking.IIntegratedBank = BankIntegration.BankIntegrationFactory.GetIntegratedBank(bkPart)
                Dim bkArImage As Integrations.Banking.CheckImage = bkIntegration.GetArCheckImage(bkPart.CustomerId, lrecord.LockboxCode, lrecord.BankAccountNumber.ToString, lr.PostingDate, lrecord.GetExternalId)
                ' When the bank returns no image, both bitmaps stay Nothing.
                If bkArImage IsNot Nothing Then
                    frnt = bkArImage.FrontOfCheck
                    bck = bkArImage.BackOfCheck
                End If
            ElseIf lr.Source = Enums.LockboxSources.ELMENIA Then
                Dim DocID As Integer

                Dim MgmtCoAuthKey As String = ""
                Dim MgmtCoID As String = ""

                ' ExtraData holds a JSON document that is deserialized into a
                ' LockboxDocumentTransaction; an empty value skips the image fetch entirely.
                sQ = "SELECT ExtraData FROM LockboxRecords WHERE RecordID = " & iNull(lr.RecordID)
                Dim sVal As String = ""
                DT.SelectScalarString(sQ, sVal, er)
                If sVal <> "" Then
                    Dim lbtran As LockboxDocumentTransaction = Nothing
                    Try
                        ' A deserialization error is swallowed, leaving lbtran Nothing, so no
                        ' image is fetched and no client lookup happens.
                        lbtran = JsonConvert.DeserializeObject(Of LockboxDocumentTransaction)(sVal)
                    Catch ex As Exception
                    End Try

                    If lbtran IsNot Nothing Then
                        Dim ManagementCompanyID As String = ""
                        Dim AssociationID As String = ""
                        Dim MemberID As String = ""
                        DocID = lbtran.DocumentID
                        ManagementCompanyID = lbtran.ManagementCompanyID
                        AssociationID = lbtran.AssociationID
                        MemberID = lbtran.MemberID

                        'Get the client ID from the posting code.
                        If lr.ClientID = 0 Then
                            ' Looks up the posting code whose LockboxCode equals the
                            ' AssociationID. Because lr is ByRef, this ClientID reaches the caller
                            ' even if the dialog is later cancelled.
                            sQ = "SELECT ClientID FROM PostingCodes WHERE LockboxCode = " & sNull(AssociationID)
                            DT.SelectScalarInteger(sQ, lr.ClientID, er)
                        End If

                        'Get the check
                        If DocID > 0 Then
                            ' Both the auth key and the management company ID come from the bank
                            ' joined through the record's batch: LockboxRecords to BankBatches to
                            ' Banks.
                            sQ = "SELECT b.ELMENIAMgmtCoAuthKey FROM LockboxRecords lr INNER JOIN BankBatches bb ON lr.BankBatchID = bb.BankBatchID INNER JOIN Banks b ON bb.BankID = b.BankID WHERE lr.RecordID = " & iNull(lr.RecordID)
                            DT.SelectScalarString(sQ, MgmtCoAuthKey, er)

                            sQ = "SELECT b.ELMENIAMgmtCoID FROM LockboxRecords lr INNER JOIN BankBatches bb ON lr.BankBatchID = bb.BankBatchID INNER JOIN Banks b ON bb.BankID = b.BankID WHERE lr.RecordID = " & iNull(lr.RecordID)
                            DT.SelectScalarString(sQ, MgmtCoID, er)

                            ' Without an auth key no API call is made, and the dialog opens with
                            ' no images.
                            If MgmtCoAuthKey <> "" Then
                                Dim alAPI As New ZalnoTia.AllianceAPI(MgmtCoID, MgmtCoAuthKey, gUsr.RefID)
                                alAPI.GetLockboxDocument(DocID, ManagementCompanyID, AssociationID, MemberID, frnt, bck, er, False, "Check")
                            End If
                        End If
                    End If
                End If
            End If

            ' The dialog opens with whatever images were fetched, possibly none, and the client
            ' ID, which may have been filled above.
            Dim frm As New frmMatchOwner(lr.ClientID, frnt, bck, True)
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                lr.UnitAccountID = frm.UnitAccountID
                lr.ClientID = frm.ClientID
                lr.DoNotProcess = False
                lr.Matched = True
                lr.UnitAccountNumber = frm.UnitAccountNumber
                Return True
            Else
                lr.DoNotProcess = frm.DoNotProcess
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try

        Return False
    End Function

    '==================================================================
    ' Class: fAlerts
    ' Event: OpenInvoice
    '==================================================================
    Private Sub fAlerts_OpenInvoice(InvoiceID As Integer) Handles fAlerts.OpenInvoice
        ' Delegates to the dashboard's own invoice opener.
        OpenInvoice(InvoiceID)
    End Sub
    '==================================================================
    Private Sub fAlerts_RemovePaymentGatewayProperty(alt As Alert) Handles fAlerts.RemovePaymentGatewayProperty
        ' Parses the property name and ID out of the alert text. For example, "Property (Oak
        ' Villas, PropertyID=123)" gives "Oak Villas, PropertyID=123)" after the prefix is
        ' removed. The marker is found at index 10, so the name is "Oak Villas"; the rest becomes
        ' "123)" and then "123". The text must contain ", PropertyID=" and a closing ")",
        ' otherwise IndexOf returns -1 and Substring throws.
        Dim PropName As String = ""
        Dim CalPropID As String = ""

        Dim propText As String = alt.AlertText.Replace("Property (", "")
        Dim pos As Integer = propText.IndexOf(", PropertyID=")
        PropName = propText.Substring(0, pos)
        Dim propId As String = propText.Substring(pos + 2).Replace("PropertyID=", "")
        pos = propId.IndexOf(")")
        CalPropID = propId.Substring(0, pos)

        If MsgBox("This action will remove " & PropName & " from the Caliber Payment Gateway system and will also remove all residents and payment history for those residents in " & PropName & ".  It will not remove any data from Caliber." & vbCrLf & vbCrLf &
                      "Are you sure you want to remove " & PropName & " from the Caliber Payment Gateway?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "WARNING -- THIS ACTION CANNOT BE UNDONE.") = MsgBoxResult.Yes Then
            Dim LeaseClass As New BelteLin.CaliberGatewayPayLease(DT.ConnectionString, DT.URL, DT.ConnectionType, "", "")
            Dim err As String = ""
            ' Removal uses the ID parsed from the alert text; err is filled with the gateway's
            ' message when RetVal is False.
            Dim RetVal As Boolean = LeaseClass.RemoveProperty(CalPropID, err)

            If RetVal Then
                MsgBox(PropName & " was successfully removed from the Caliber Payment Gateway system.", MsgBoxStyle.Information, "Property Successfully Removed")
            Else
                MsgBox("An error occurred while attempting to remove " & PropName & " from the Caliber Payment Gateway system.  The error message was:  " & err, MsgBoxStyle.Exclamation, "Property Removal Failed")
            End If
        Else
            'Exit if they say no.
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Selects the client's tree node by the "C:" key and makes sure the Contacts view is checked
    ''' before selecting the contact inside the client dashboard.
    ''' </summary>
    Private Sub fAlerts_OpenClientContact(ClientContactID As Integer, ClientID As Integer) Handles fAlerts.OpenClientContact
        fTV.SelectedNode = fMain.uAdmin.fTV.GetNodeFromKey("C:" & ClientID)
        If Not fMain.ContactsToolStripMenuItem.Checked Then
            fMain.ContactsToolStripMenuItem.Checked = True
        End If
        fMain.uAdmin.mClient.fCnt.SelectFromID(ClientContactID)
    End Sub

    Private Sub fAlerts_OpenChangeOfOwnerWizard(alt As Alert) Handles fAlerts.OpenChangeOfOwnerWizard
        ' The alert's ClientID is used as the node key for the tree, and its SourceID is treated
        ' as the unit ID.
        Dim GrpID As Integer = alt.ClientID
        Dim GID As Integer = 0
        Dim UnitID As Integer = alt.SourceID
        Dim erMsg As String = ""

        Dim UnitCount As Integer = 0

        ' Counts unit accounts whose UnitID equals the negated SourceID; SourceID 57 queries
        ' UnitID = -57. A zero count means the alert is reported as already processed and nothing
        ' opens.
        Dim sQ As String = "SELECT COUNT(UnitAccountID) FROM UnitAccounts WHERE UnitID = " & iNull(-UnitID)
        DT.SelectScalarInteger(sQ, UnitCount, erMsg)

        If UnitCount > 0 Then
            fMain.SelectedNode = fMain.uAdmin.fTV.GetNodeFromKey("C:" & GrpID)
            'Load the group and unit stubs, and set the current unit.
            gCore.CurrentUnit = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Units, UnitID)
            ' When the unit is not cached, its group is looked up, that group's unit stubs are
            ' loaded, and the lookup is retried. No second check follows here, unlike the returned
            ' item handler.
            If gCore.CurrentUnit Is Nothing Then
                sQ = "SELECT GroupID FROM Units WHERE UnitID = " & iNull(UnitID)
                DT.SelectScalarInteger(sQ, GID, erMsg)
                gCore.Units.LoadStubs(gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Groups, GID), erMsg)
                gCore.CurrentUnit = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Units, UnitID)
            End If

            ' The account dashboard has to be open before mAcct.fOA is used on the next step.
            Me.OpenAccountDashboard()

            'Now we can open up the screen.
            Me.mAcct.fOA.OpenChangeOfOwnerWizardFromAlert(alt)
        Else
            MsgBox("This alert has already been processed.", MsgBoxStyle.Exclamation, "Alert Already Processed")
        End If
    End Sub

    ''' <summary>
    ''' Loads the AR transaction to find the client, group, unit account and T account, then
    ''' resolves the unit so the account dashboard can open on it before the returned item wizard
    ''' starts.
    ''' </summary>
    Private Sub fAlerts_OpenARReturnedItemWizard(ARTransactionID As Integer) Handles fAlerts.OpenARReturnedItemWizard
        Dim ara As Common_Objects.ARTransaction = Nothing
        Dim erMsg As String = ""
        Dim ds As New DataSet
        Dim sQ As String = ""

        sQ = "EXEC LoadARTransactionDetail " & iNull(ARTransactionID)
        If DT.SelectFill(sQ, "AR", ds, erMsg) Then
            ' Only the first row returned is used. If there is none, every ID below stays 0.
            For Each vDr As DataRow In ds.Tables("AR").Rows
                ara = New Common_Objects.ARTransaction(vDr)
                Exit For
            Next
        Else
            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        Dim ClientID As Integer
        Dim GroupID As Integer
        Dim UnitID As Integer
        Dim UnitAccountID As Integer
        Dim TAcctID As Integer

        If ara IsNot Nothing Then
            ClientID = ara.ClientID
            GroupID = ara.GroupID
            UnitAccountID = ara.UnitAccountID
            TAcctID = ara.TAcctID

            'Get the unit ID of the unit account.
            sQ = "SELECT UnitID FROM UnitAccounts WHERE UnitAccountID = " & iNull(UnitAccountID)
            ' The unit ID is not part of the transaction, so it comes from the unit account.
            DT.SelectScalarInteger(sQ, UnitID, erMsg)
        End If

        'Select the correct node.
        Me.fTV.SelectedNode = fMain.uAdmin.fTV.GetNodeFromKey("C:" & ClientID)
        'Load the group and unit stubs, and set the current unit.
        gCore.CurrentUnit = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Units, UnitID)
        If gCore.CurrentUnit Is Nothing Then
            gCore.Units.LoadStubs(gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Groups, GroupID), erMsg)
            gCore.CurrentUnit = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Units, UnitID)
        End If
        ' Stops before opening the dashboard when the unit still cannot be found, even after its
        ' group's stubs are loaded.
        If gCore.CurrentUnit Is Nothing Then
            MsgBox("Unable to open the returned item because its unit is not available.", MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        Me.OpenAccountDashboard()

        Try
            ' A failure to select the unit account is swallowed, and the wizard still opens with
            ' the same IDs.
            Me.mAcct.fOA.SelectUnitAccount(UnitAccountID)
        Catch ex As Exception
        End Try

        Me.mAcct.fUATA.OpenReturnedItemWizard(TAcctID, ARTransactionID, UnitAccountID)
    End Sub

    Private Sub fAlerts_OpenVendorNote(NoteID As Integer) Handles fAlerts.OpenVendorNote
        Dim er As String = ""
        Dim ds As New DataSet
        Dim VendorID As Integer = 0
        Dim Created As Integer = 0
        Dim CreatedByMe As Boolean = False

        'We can't use the standard open note function here because this is a 'special' type of note.
        'So we need to program the same functionality here, but using the appropriate note functions
        'from the AP library.
        Dim sQ As String = "SELECT [VendorID], [CreatedBy] FROM [VendorNotes] WHERE [VendorNoteID] = " & iNull(NoteID)
        ' Reads the vendor and creator of the note; a failed query shows the error and opens
        ' nothing.
        If Not DT.SelectFillDataset(sQ, "NoteInfo", ds, er) Then
            MsgBox(er, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        ' Set to Vendor only when a row is found; with no row it keeps the enum's zero value and
        ' VendorID and Created stay 0.
        Dim TheType As Enums.NoteTypes = Nothing
        For Each mDr As DataRow In ds.Tables("NoteInfo").Rows
            TheType = Enums.NoteTypes.Vendor
            VendorID = iNull(mDr("VendorID"))
            Created = iNull(mDr("CreatedBy"))
            Exit For
        Next

        'Now create the note from the AP library.
        CreatedByMe = gUsr.RefID = Created

        Dim IsRental As Boolean = Me.IsRental(TheType, VendorID)

        ' The vendor note form receives only the note ID and whether the current user created it.
        Dim fNote As New AP___Vendor_Management.frmVendorNotes(NoteID, CreatedByMe)
        ' LoadForm is called before the dialog is shown.
        fNote.LoadForm()
        fNote.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reads the note's type, reference ID and creator, then opens the note form with an ownership
    ''' flag and a rental flag derived from the type and reference.
    ''' </summary>
    Private Sub fAlerts_OpenNote(NoteID As Integer) Handles fAlerts.OpenNote
        Dim ds As New DataSet
        Dim er As String = ""
        Dim mType As Enums.NoteTypes
        Dim RefID As Integer = 0
        Dim created As Integer = 0

        Dim CreatedByMe As Boolean = False
        Dim IsRental As Boolean = False

        Dim sQ As String = "SELECT [Type], [RefID], [CreatedBy] FROM [Notes] WHERE [NoteID] = " & iNull(NoteID)
        If Not DT.SelectFillDataset(sQ, "NoteInfo", ds, er) Then
            MsgBox(er, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If
        For Each mDr As DataRow In ds.Tables("NoteInfo").Rows
            ' The numeric Type column is converted to the NoteTypes enum; with no row, type, RefID
            ' and creator all stay 0.
            mType = iNull(mDr("Type"))
            RefID = iNull(mDr("RefID"))
            created = iNull(mDr("CreatedBy"))
            Exit For
        Next

        ' True when the current user's RefID equals the note's CreatedBy value.
        CreatedByMe = gUsr.RefID = created
        IsRental = Me.IsRental(mType, RefID)

        ' Opens with no document attached (docID 0), passing the rental flag computed from the
        ' note's type and reference.
        Dim fNote As New frmNote(NoteID, CreatedByMe, mType, bIsRental:=IsRental, docID:=0)
        fNote.ShowDialog()
    End Sub

End Class
