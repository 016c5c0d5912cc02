' Generates account statements for the clients checked in the form's tree and delivers them in one
' of three ways: as one merged PDF, as a vendor-specific output file in a folder the user picks,
' or as an automated third-party print submission. RunStatements first collects run-wide choices
' through dialogs: transaction accounts, statement dates and coupon settings. It then loads each
' checked client's settings and account rows and hands every selected row to ProcessGroup in
' parallel. ProcessGroup receives shared accumulators (PDF copy, per-format data lists, error and
' email-alert lists), which the second half of the method reads to write and transmit CSV, .pan or
' XML files. The PDF document must be opened before the parallel loop and closed after it, and the
' file stage relies on CoupontypeID, clientvendorcode, sBACsClients and Provider as left by the
' last client processed.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization
Imports DevExpress.XtraTreeList.Nodes
Imports EmailLibrary.Classes
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports AlmeVo
Imports AlmeVo.Enums
Imports AlmeVo.Globals

Partial Public Class frmRunStatements
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs the whole statement job for the current form state. bIncludeCurrent, bIncludePrior and
    ''' bLimitToMinMax (with dmin and dmax) shape the account query. bForcePDf replaces each
    ''' client's coupon type with PDF, and bHardCopiesForAll forces the mail-matrix override on. The
    ''' remaining flags are passed unchanged to ProcessGroup. The only awaited step is the
    ''' scheduled-payment lookup; everything else in the method runs without awaiting.
    ''' </summary>
    Private Async Function RunStatements(ByVal batchStatements As Boolean, ByVal bIncludeCurrent As Boolean, ByVal bIncludePrior As Boolean, ByVal bLimitToMinMax As Boolean, ByVal dmin As Decimal, ByVal dmax As Decimal, ByVal bHardCopiesForAll As Boolean, ByVal bForcePDf As Boolean, bSavePDF As Boolean, bIgnoreHold As Boolean, bSendEmailStatements As Boolean, bIncludeEmailStatements As Boolean) As Task

        _logger.Warning("Starting RunStatements")

        ' wf holds the third-party print assignment for statements and stays Nothing unless
        ' automated output is chosen. The automated delivery stage below dereferences it, so that
        ' stage depends on the check that follows.
        Dim wf As ThirdPartyPrinting.Assignment = Nothing
        ' Filled through ProcessGroup and handed to the Generic provider's PrintThis call at the
        ' end of an automated run.
        Dim wfClientFiles As New List(Of ThirdPartyPrinting.ClientFile)
        Dim wsql As String = ""
        Dim Provider As Integer = 0
        ' Declared outside the Try so the ExitSub block can close the PDF copy and the last opened
        ' file stream on every path that jumps there, including after an exception caught by the
        ' outer Catch.
        Dim pdfwDoc As iTextSharp.text.Document = Nothing
        Dim pdfwCopy As PdfCopy = Nothing
        Dim p_OutputStream As System.IO.FileStream = Nothing


        ' Automated output needs a statements print assignment before any dialog is shown. Without
        ' one the run stops at ExitSub, where nothing has been opened yet.
        If rdoAutomatedOutput.Checked Then

            Dim f As New ThirdPartyPrinting.Functions

            wf = f.GetAssignmentFromJobType(ThirdPartyPrinting.Assignment.PrintJobTypes.Statements)

            If wf Is Nothing Then
                MsgBox("Unable to find provider settings. Please make sure a 3rd-Party Printing vendor" & vbCrLf & "is selected for Statements under Management -> 3rd-Party Printers.", MsgBoxStyle.Exclamation, gBrandName)
                GoTo ExitSub
            End If

        End If

        Try

            Dim Data As New DataSet
            Dim gCO As New Common_Objects.StatementAdjustments

            ' A failed load leaves gCO as the default-constructed adjustments object. When rows
            ' come back, each row replaces gCO, so the object built from the last row is the one
            ' passed to ProcessGroup.
            If Not DT.SelectFill("EXEC GetStatementAdjustments", "SA", Data, "") Then
            Else
                For Each DR As DataRow In Data.Tables("SA").Rows
                    gCO = New Common_Objects.StatementAdjustments(DR)
                Next
            End If

            ' Read once from the management company object and passed unchanged to every
            ' ProcessGroup call.
            Dim gOptionDoubleNames As Boolean = gMgmtCO.DoubleNamesForCouponsAndStatements

            Dim bincludecoupon As Boolean = True
            ' Paths of the PDF files produced by the run. The combined PDF named below is added
            ' first, and after a PDF run each listed file is opened with its associated program.
            Dim wftempFiles As New ArrayList
            Dim TDA As DataSet = New DataSet
            Dim BListTable As String = ""
            Dim clientvendorcode As String = ""

            ' BListTable serves here and in later calls as the error-text output argument; when a
            ' provider call fails, its contents are what the message box shows. The TAccts table
            ' loaded here feeds the account-picker dialog and is later copied into each client's
            ' transaction data.
            Globals.DT.SelectFill("EXEC LoadTransactionAccounts", "TAccts", TDA, BListTable)

            Dim tBalAcctIDs As ArrayList

            ' The ids chosen in this dialog are passed to GenerateBatchQRCodeURL and to
            ' ProcessGroup. Cancelling leaves the function directly; no PDF or file stream exists
            ' yet, so bypassing ExitSub leaves nothing open.
            Dim wfrm As New SharedObjects.frmSelectTAcct(TDA)

            If wfrm.ShowDialog = DialogResult.OK Then
                tBalAcctIDs = wfrm.SelectedTAcctIDs
            Else
                Exit Function
            End If


            ' DoEvents lets the form repaint with the wait cursor before the long synchronous work
            ' starts. The same cursor-plus-DoEvents pair recurs wherever the cursor changes.
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            Dim TAPC As DataSet = Nothing

            Dim bPDFasInvoices As Boolean = False

            Dim bOverrideMailMatrix As Boolean = False

            Dim sCouponNote As String = ""

            Dim dueDateoverride, EndDateOverride, BeginDateOverride As Date

            ' The dialog is seeded with the first day of the previous month, and AddMonths(-1)
            ' handles the year boundary, so a run in January seeds December 1 of the prior year.
            ' Its results supply the begin, end and due dates, invoice-style PDF output, the
            ' mail-matrix override, the coupon note and whether coupons are included at all.
            Dim wfrmStatementDate As SharedObjects.frmSelStatementDates = New SharedObjects.frmSelStatementDates(New Date(Date.Today.AddMonths(-1).Year, Date.Today.AddMonths(-1).Month, 1), False, True)


            If wfrmStatementDate.ShowDialog = Windows.Forms.DialogResult.OK Then
                dueDateoverride = wfrmStatementDate.StatementDueDate
                EndDateOverride = wfrmStatementDate.StatementEndDate
                BeginDateOverride = wfrmStatementDate.StatementBeginDate

                bPDFasInvoices = wfrmStatementDate.PrintAsInvoices
                bOverrideMailMatrix = wfrmStatementDate.OverrideMailMatrix

                sCouponNote = wfrmStatementDate.CouponNote

                bincludecoupon = wfrmStatementDate.IncludeCoupon

            Else
                Exit Function
            End If


            ' The hard-copy flag can only switch the override on; when it is False, the dialog's
            ' choice stands.
            If bHardCopiesForAll Then
                bOverrideMailMatrix = bHardCopiesForAll
            End If

            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            ' Timing starts after all setup dialogs, so the elapsed time reported at the end
            ' covers only loading, processing and output.
            Dim start As Date = Now

            Dim StatementObject As New Statements

            Dim sFileName As String = ""

            Dim sErrorString As String = ""

            curNode = Nothing

            Dim sAchStatementNote As String = "" 'For Mgmt Company

            Dim sBankAchStatementNote As String = "" 'for bank selection

            sAchStatementNote = gMgmtCO.AchStatementNote

            Dim statementtotalCount = 0
            Dim sStateTotalpages = 0

            ' Chooses the combined PDF path, passing the invoice flag. The name is recorded in
            ' wftempFiles whatever the output option, but the PDF stream below is only created
            ' when rdoPDF is checked.
            sFileName = StatementObject.GetNextFileName(bPDFasInvoices)
            wftempFiles.Add(sFileName)
            Dim dlgBank As Common_Objects.Bank = Nothing
            Dim bankid As Integer = 0

            ' bankid stays 0 when no bank is selected, so it matches no CouponSettingID and the
            ' lookup falls back to the default coupon setting. Later client queries read
            ' dlgBank.BankID directly, so those steps expect a bank to be chosen in cmbBanks.
            If cmbBanks.SelectedItem IsNot Nothing Then
                dlgBank = CType(cmbBanks.SelectedItem, SharedObjects.ComboObj).Tag
                bankid = dlgBank.CouponSettingID
            End If

            Data = New DataSet
            wsql = "EXEC LoadCouponSettings"
            Dim drCouponSettings As DataRow() = Nothing
            Dim drCouponSetting As DataRow = Nothing

            ' If the coupon settings cannot be loaded, the function returns without any message.
            ' No PDF or output file has been opened at this point.
            If DT.SelectFill(wsql, "CS", Data, sErrorString) Then

                ' Coupon settings resolve in two steps. The row whose CouponSettingID equals the
                ' selected bank's setting id wins; if none matches, the first row flagged
                ' IsDefault is used. If neither exists, drCouponSetting stays Nothing. Each For
                ' Each with Exit For simply takes the first row returned by Select.
                drCouponSettings = Data.Tables("CS").Select("CouponSettingID = " & xNullFunctions.iNull(bankid, 1, True))

                For Each DR As DataRow In drCouponSettings
                    drCouponSetting = DR
                    Exit For
                Next

                If drCouponSetting Is Nothing Then
                    drCouponSettings = Data.Tables("CS").Select("IsDefault = " & xNullFunctions.bNull(True, 1, True))

                    For Each DR As DataRow In drCouponSettings
                        drCouponSetting = DR
                        Exit For
                    Next
                End If


                If Not bincludecoupon Then
                    drCouponSetting = Nothing 'If the user does not select to include a coupon, wipe out the coupon settings, so no coupon will be placed on the statement.
                End If

            Else
                Exit Function
            End If

            ' For PDF output a single letter-size document is opened before the client loop.
            ' PdfCopy appends whole pages imported from other PDF readers, so statements produced
            ' per row can be collected into this one file. Open must come before any page import,
            ' and the copy is closed after the loop so the document is finalized.
            If rdoPDF.Checked Then
                pdfwDoc = New iTextSharp.text.Document(PageSize.LETTER)
                p_OutputStream = New FileStream(sFileName, FileMode.Create, FileAccess.ReadWrite)
                pdfwCopy = New PdfCopy(pdfwDoc, p_OutputStream)
                pdfwDoc.Open()
            End If

            ' One accumulator per output family. ProcessGroup receives all of them, and after the
            ' loop the file stage reads only the list that matches the final CoupontypeID or print
            ' provider.
            Dim OptimalData As New ArrayList
            Dim BACStatementData As New ArrayList
            Dim LetterStreamData As New ArrayList
            Dim SWDXMLData As New ArrayList
            Dim PPPData As New ArrayList

            Dim sCouponOutputFilePath As String = ""

            Dim sPPPFilePath As String = ""

            Dim sBACFilePath As String = ""

            Dim sCouponOutputPrefix As String = ""

            Dim ErrorList As New ArrayList
            Dim CoupontypeID As CouponTypes = CouponTypes.Standard
            Dim wbankclientcode As String = ""
            Dim clientSuffix As String = ""
            Dim sBACsClients As String = ""
            Dim achunitpaymentrules = New ArrayList
            ' Passed to ProcessGroup and later used as the column count for the advanced Optimal
            ' and PagePerPage header and item lines, so every row in those files has the same
            ' width.
            Dim Maxdatacount As Integer = 0
            Dim EmailAlerts As New List(Of EmailAlertHelper)
            ' Upper bound on how many ProcessGroup calls run at once for one client's rows.
            Dim maxThreads As Integer = LoadMaxThreads()
            ' qrRequests is replaced for each client, while newQRCodes is created once and keeps
            ' accumulating across all clients in the run.
            Dim qrRequests As New List(Of Common_Objects.QRRequest)
            Dim newQRCodes As New List(Of Common_Objects.QRRequest)
            ' Caches scheduled-payment lists by client id, so each id's list is requested from the
            ' API at most once per run even if that id is processed again.
            Dim gCynoViaAchList As New Dictionary(Of Integer, List(Of Common_Objects.ScheduledPayments))

            ' Only checked top-level nodes are treated as clients, so a checked child under an
            ' unchecked client is ignored. The Tag of each checked child is gathered into
            ' ClientBankAccts for its client.
            For Each ClientNode As TreeListNode In tvMain.Nodes

                If ClientNode.Checked And ClientNode.ParentNode Is Nothing Then

                    Dim ClientBankAccts As New ArrayList

                    For Each ChildNode As TreeListNode In ClientNode.Nodes
                        If ChildNode.Checked Then
                            ClientBankAccts.Add(ChildNode.Tag)
                        End If
                    Next

                    Dim sCurClientFilePath As String = ""
                    Dim sPrevClientFilePath As String = ""

                    Provider = 0

                    ' The client id may be stored in the node Tag as a ComboObj, a DataItemObject
                    ' or a plain Integer. Any other Tag leaves Provider at 0, and the Provider > 0
                    ' checks then skip the client.
                    If TypeOf ClientNode.Tag Is SharedObjects.ComboObj Then
                        Provider = CType(ClientNode.Tag, SharedObjects.ComboObj).ID
                    ElseIf TypeOf ClientNode.Tag Is Common_Objects.DataItemObject Then
                        Provider = CType(ClientNode.Tag, Common_Objects.DataItemObject).ID
                    ElseIf TypeOf ClientNode.Tag Is Integer Then
                        Provider = CInt(ClientNode.Tag)
                    End If

                    Dim bSupportQR As Boolean = False

                    If Provider > 0 Then

                        ' Manual file output resolves the client's coupon format and bank client
                        ' codes here, while automated output only sets a fixed per-user folder.
                        ' PDF output skips both and goes straight to processing.
                        If rdoOutput.Checked Then

                            wsql = "EXEC [LoadClientCouponSettingsByBank] " & xNullFunctions.iNull(Provider, 1, True) & "," & xNullFunctions.iNull(dlgBank.BankID, 1, True)

                            Dim dsClientCoupon As New DataSet

                            If Not DT.SelectFill(wsql, "CCS", dsClientCoupon, sErrorString) Then
                                MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
                                Me.Cursor = Cursors.Default
                                GoTo ExitSub
                            End If

                            Dim bFound As Boolean = False

                            For Each CouponRow As DataRow In dsClientCoupon.Tables("CCS").Rows
                                bFound = True
                                ' If several rows come back, every field is overwritten in turn
                                ' and the last row's values remain. bForcePDf replaces whatever
                                ' type the row carries.
                                CoupontypeID = CType(xNullFunctions.iNull(CouponRow("ClientCouponTypeID"), 0, True), CouponTypes)

                                If bForcePDf Then
                                    CoupontypeID = CouponTypes.PDF
                                End If

                                wbankclientcode = xNullFunctions.sNull(CouponRow("BACClientCode"), 0, True)
                                clientSuffix = xNullFunctions.sNull(CouponRow("BACClientSuffix"), 0, True)
                            Next

                            ' A client without a matching row is reported in ErrorList and skipped
                            ' by zeroing Provider, so none of its data is loaded or processed.
                            If Not bFound Then
                                If ErrorList Is Nothing Then
                                    ErrorList = New ArrayList
                                End If
                                ErrorList.Add(ClientNode.GetValue(0) & ", there is not sufficient configuration for this client, please check that a payment posting code is marked for lockbox and is linked to the primary bank linked account in chart of accounts.")
                                Provider = 0
                            End If

                            ' Loads the bulk-settings group whose name is the coupon type's enum
                            ' name. Only the SupportQRUrl entry is read, and bSupportQR stays
                            ' False when the group or the entry is absent.
                            Dim groupParameters() As OleDbParameter = (New ArrayList From {BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(CoupontypeID.ToString(), 0, True), "@GroupName", ParameterDirection.Input, 50)}).ToArray(GetType(OleDbParameter))

                            Dim dsGroup As New DataSet

                            If Not DT.ExecuteSPFill("[LoadBulkSettingbyGroupName]", groupParameters, "CouponTypeSettings", dsGroup, BListTable) Then
                                GoTo ExitSub
                            End If

                            If dsGroup.Tables("CouponTypeSettings").Rows.Count > 0 Then
                                If dsGroup.Tables("CouponTypeSettings").Select("SettingName = 'SupportQRUrl'").Length > 0 Then bSupportQR = CBool(dsGroup.Tables("CouponTypeSettings").Select("SettingName = 'SupportQRUrl'")(0).Item("SettingValue").ToString())
                            End If

                            ' Manual-mode key joining the bank client code and suffix with a
                            ' hyphen: code X1 and suffix 02 give X1-02. The client settings loop
                            ' later rebuilds it from the client's own settings row.
                            sBACsClients = wbankclientcode & "-" & clientSuffix

                            If bFound Then

                                ' Every supported format behaves the same here. The first client
                                ' to reach this point asks for an output folder, and the chosen
                                ' path stays in sCouponOutputPrefix for all later clients, so the
                                ' user is asked at most once. Cancelling the folder dialog ends
                                ' the whole run through ExitSub.
                                Select Case CoupontypeID
                                    Case CouponTypes.OptimalOutsourcing

                                        Me.Cursor = Cursors.Default
                                        Application.DoEvents()

                                        If sCouponOutputPrefix = "" Then
                                            MsgBox("You will now be asked to select a folder location for output files.  All coupon output files will be placed into the selected folder.  It is recommended that the destination folder be empty to assist in ease of use and locating the files for submission to your printing Vendor/Vendors.", MsgBoxStyle.Information, gBrandName)

                                            ' fb is the form's folder browser. Its SelectedPath
                                            ' normally has no trailing separator, which is why the
                                            ' manual file names below begin with a backslash.
                                            If fb.ShowDialog = DialogResult.OK Then
                                                sCouponOutputPrefix = fb.SelectedPath
                                            Else
                                                GoTo ExitSub
                                            End If

                                        End If

                                    Case CouponTypes.HOAMailers

                                        Me.Cursor = Cursors.Default
                                        Application.DoEvents()

                                        If sCouponOutputPrefix = "" Then
                                            MsgBox("You will now be asked to select a folder location for output files.  All coupon output files will be placed into the selected folder.  It is recommended that the destination folder be empty to assist in ease of use and locating the files for submission to your printing Vendor/Vendors.", MsgBoxStyle.Information, gBrandName)

                                            If fb.ShowDialog = DialogResult.OK Then
                                                sCouponOutputPrefix = fb.SelectedPath
                                            Else
                                                GoTo ExitSub
                                            End If

                                        End If

                                    Case CouponTypes.LetterStream
                                        Me.Cursor = Cursors.Default
                                        Application.DoEvents()

                                        If sCouponOutputPrefix = "" Then
                                            MsgBox("You will now be asked to select a folder location for output files.  All coupon output files will be placed into the selected folder.  It is recommended that the destination folder be empty to assist in ease of use and locating the files for submission to your printing Vendor/Vendors.", MsgBoxStyle.Information, gBrandName)

                                            If fb.ShowDialog = DialogResult.OK Then
                                                sCouponOutputPrefix = fb.SelectedPath
                                            Else
                                                GoTo ExitSub
                                            End If

                                        End If

                                    Case CouponTypes.OptimalOutsourcingAdvanced
                                        Me.Cursor = Cursors.Default
                                        Application.DoEvents()

                                        If sCouponOutputPrefix = "" Then
                                            MsgBox("You will now be asked to select a folder location for output files.  All coupon output files will be placed into the selected folder.  It is recommended that the destination folder be empty to assist in ease of use and locating the files for submission to your printing Vendor/Vendors.", MsgBoxStyle.Information, gBrandName)

                                            If fb.ShowDialog = DialogResult.OK Then
                                                sCouponOutputPrefix = fb.SelectedPath
                                            Else
                                                GoTo ExitSub
                                            End If

                                        End If

                                    Case CouponTypes.HOAMailersDetailed
                                        Me.Cursor = Cursors.Default
                                        Application.DoEvents()

                                        If sCouponOutputPrefix = "" Then
                                            MsgBox("You will now be asked to select a folder location for output files.  All coupon output files will be placed into the selected folder.  It is recommended that the destination folder be empty to assist in ease of use and locating the files for submission to your printing Vendor/Vendors.", MsgBoxStyle.Information, gBrandName)

                                            If fb.ShowDialog = DialogResult.OK Then
                                                sCouponOutputPrefix = fb.SelectedPath
                                            Else
                                                GoTo ExitSub
                                            End If

                                        End If

                                    Case CouponTypes.PagePerPage
                                        Me.Cursor = Cursors.Default
                                        Application.DoEvents()

                                        If sCouponOutputPrefix = "" Then
                                            MsgBox("You will now be asked to select a folder location for output files.  All coupon output files will be placed into the selected folder.  It is recommended that the destination folder be empty to assist in ease of use and locating the files for submission to your printing Vendor/Vendors.", MsgBoxStyle.Information, gBrandName)

                                            If fb.ShowDialog = DialogResult.OK Then
                                                sCouponOutputPrefix = fb.SelectedPath
                                            Else
                                                GoTo ExitSub
                                            End If

                                        End If

                                    ' These four formats share the SouthDataStatementObject list,
                                    ' and each writes a .pan file named after the client vendor
                                    ' code.
                                    Case CouponTypes.SouthDataMelissa, CouponTypes.SouthDataACS, CouponTypes.SouthDataLexcom, CouponTypes.Cass
                                        Me.Cursor = Cursors.Default
                                        Application.DoEvents()

                                        If sCouponOutputPrefix = "" Then
                                            MsgBox("You will now be asked to select a folder location for output files.  All coupon output files will be placed into the selected folder.  It is recommended that the destination folder be empty to assist in ease of use and locating the files for submission to your printing Vendor/Vendors.", MsgBoxStyle.Information, gBrandName)

                                            If fb.ShowDialog = DialogResult.OK Then
                                                sCouponOutputPrefix = fb.SelectedPath
                                            Else
                                                GoTo ExitSub
                                            End If

                                        End If

                                    Case CouponTypes.OptimalMailers
                                        Me.Cursor = Cursors.Default
                                        Application.DoEvents()

                                        If sCouponOutputPrefix = "" Then
                                            MsgBox("You will now be asked to select a folder location for output files.  All coupon output files will be placed into the selected folder.  It is recommended that the destination folder be empty to assist in ease of use and locating the files for submission to your printing Vendor/Vendors.", MsgBoxStyle.Information, gBrandName)

                                            If fb.ShowDialog = DialogResult.OK Then
                                                sCouponOutputPrefix = fb.SelectedPath
                                            Else
                                                GoTo ExitSub
                                            End If

                                        End If

                                    Case CouponTypes.WebROC
                                        Me.Cursor = Cursors.Default
                                        Application.DoEvents()

                                        If sCouponOutputPrefix = "" Then
                                            MsgBox("You will now be asked to select a folder location for output files.  All coupon output files will be placed into the selected folder.  It is recommended that the destination folder be empty to assist in ease of use and locating the files for submission to your printing Vendor/Vendors.", MsgBoxStyle.Information, gBrandName)

                                            If fb.ShowDialog = DialogResult.OK Then
                                                sCouponOutputPrefix = fb.SelectedPath
                                            Else
                                                GoTo ExitSub
                                            End If

                                        End If

                                    Case CouponTypes.BankACount
                                        Me.Cursor = Cursors.Default
                                        Application.DoEvents()

                                        If sCouponOutputPrefix = "" Then
                                            MsgBox("You will now be asked to select a folder location for output files.  All coupon output files will be placed into the selected folder.  It is recommended that the destination folder be empty to assist in ease of use and locating the files for submission to your printing Vendor/Vendors.", MsgBoxStyle.Information, gBrandName)

                                            If fb.ShowDialog = DialogResult.OK Then
                                                sCouponOutputPrefix = fb.SelectedPath
                                            Else
                                                GoTo ExitSub
                                            End If

                                        End If

                                    Case CouponTypes.Sungard
                                        Me.Cursor = Cursors.Default
                                        Application.DoEvents()

                                        If sCouponOutputPrefix = "" Then
                                            MsgBox("You will now be asked to select a folder location for output files.  All coupon output files will be placed into the selected folder.  It is recommended that the destination folder be empty to assist in ease of use and locating the files for submission to your printing Vendor/Vendors.", MsgBoxStyle.Information, gBrandName)

                                            If fb.ShowDialog = DialogResult.OK Then
                                                sCouponOutputPrefix = fb.SelectedPath
                                            Else
                                                GoTo ExitSub
                                            End If

                                        End If

                                    Case CouponTypes.Gravic
                                        Me.Cursor = Cursors.Default
                                        Application.DoEvents()

                                        If sCouponOutputPrefix = "" Then
                                            MsgBox("You will now be asked to select a folder location for output files.  All coupon output files will be placed into the selected folder.  It is recommended that the destination folder be empty to assist in ease of use and locating the files for submission to your printing Vendor/Vendors.", MsgBoxStyle.Information, gBrandName)

                                            If fb.ShowDialog = DialogResult.OK Then
                                                sCouponOutputPrefix = fb.SelectedPath
                                            Else
                                                GoTo ExitSub
                                            End If

                                        End If

                                    Case CouponTypes.Nemont
                                        Me.Cursor = Cursors.Default
                                        Application.DoEvents()

                                        If sCouponOutputPrefix = "" Then
                                            MsgBox("You will now be asked to select a folder location for output files.  All coupon output files will be placed into the selected folder.  It is recommended that the destination folder be empty to assist in ease of use and locating the files for submission to your printing Vendor/Vendors.", MsgBoxStyle.Information, gBrandName)

                                            If fb.ShowDialog = DialogResult.OK Then
                                                sCouponOutputPrefix = fb.SelectedPath
                                            Else
                                                GoTo ExitSub
                                            End If

                                        End If

                                    ' BAC and StateGovernment, like BankACount, Sungard, Gravic
                                    ' and Nemont, end up in a BAC_-prefixed CSV built from
                                    ' BACStatementData.
                                    Case CouponTypes.BAC, CouponTypes.StateGovernment
                                        Me.Cursor = Cursors.Default
                                        Application.DoEvents()

                                        If sCouponOutputPrefix = "" Then
                                            MsgBox("You will now be asked to select a folder location for output files.  All coupon output files will be placed into the selected folder.  It is recommended that the destination folder be empty to assist in ease of use and locating the files for submission to your printing Vendor/Vendors.", MsgBoxStyle.Information, gBrandName)

                                            If fb.ShowDialog = DialogResult.OK Then
                                                sCouponOutputPrefix = fb.SelectedPath
                                            Else
                                                GoTo ExitSub
                                            End If

                                        End If

                                    ' Any coupon type not listed above, including Standard and the
                                    ' PDF type set by bForcePDf, is reported as unsupported for
                                    ' file output, and the client is skipped by zeroing Provider.
                                    Case Else
                                        If ErrorList Is Nothing Then
                                            ErrorList = New ArrayList
                                        End If
                                        ErrorList.Add(ClientNode.GetValue(0) & " this statement format is currently not supported.")
                                        Provider = 0

                                End Select

                            End If

                        ElseIf rdoAutomatedOutput.Checked Then

                            ' Automated runs write into a Caliber\Statements folder under the
                            ' user's roaming application data and create it if missing. This
                            ' prefix ends with a backslash, so the automated file names below are
                            ' appended without one.
                            sCouponOutputPrefix = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Caliber\Statements\"

                            If Not Directory.Exists(sCouponOutputPrefix) Then
                                Directory.CreateDirectory(sCouponOutputPrefix)
                            End If
                        End If
                    End If

                    ' From here on the client has a resolved id and every load below is per
                    ' client. A failed load either shows its error and stops the run or, for some
                    ' loads, stops silently through ExitSub.
                    If Provider > 0 Then

                        Me.Cursor = Cursors.WaitCursor
                        Application.DoEvents()

                        Dim bClientBankCouponSetting As Boolean = False

                        Dim couponParameters() As OleDbParameter = (New ArrayList From {BuildParam.BuildParam(OleDbType.Integer, Provider, "@ClientID", ParameterDirection.Input, 0), BuildParam.BuildParam(OleDbType.Integer, dlgBank.BankID, "@BankID", ParameterDirection.Input, 0)}).ToArray(GetType(OleDbParameter))

                        Dim oCouponSetting As Object = Nothing

                        ' The client-bank coupon flag defaults to True when the call fails or
                        ' returns no value, so coupons stay on unless the setting explicitly turns
                        ' them off. It is And-combined with the dialog's include-coupon choice
                        ' when ProcessGroup is called.
                        If Not DT.ExecuteSPScalarObject("[GetClientBankCouponSetting]", couponParameters, oCouponSetting, sErrorString) Then
                            bClientBankCouponSetting = True
                        ElseIf oCouponSetting Is Nothing Then
                            bClientBankCouponSetting = True
                        Else
                            bClientBankCouponSetting = xNullFunctions.bNull(oCouponSetting, 0, True)
                        End If

                        Dim ClientData As New DataSet
                        Dim TransData As New DataSet

                        ' Transactions are loaded for the dialog's begin and end dates. Client
                        ' coupon settings, ACH payment plans and the account rows then go into
                        ' ClientData as the CCS, ACHDat and List tables.
                        If Not StatementDataLoader.LoadTransactionData(Provider, BeginDateOverride, EndDateOverride, TransData, sErrorString) Then
                            MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
                            Me.Cursor = Cursors.Default
                            Application.DoEvents()
                            GoTo ExitSub
                        End If

                        If Not DT.SelectFill("EXEC [LoadClientCouponSettings] " & xNullFunctions.iNull(Provider, 1, True), "CCS", ClientData, sErrorString) Then
                            MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
                            Me.Cursor = Cursors.Default
                            Application.DoEvents()
                            GoTo ExitSub
                        End If

                        wsql = "EXEC [GetACHUnitPaymentPlansByClient] " & xNullFunctions.iNull(Provider, 1, True)

                        If Not DT.SelectFill(wsql, "ACHDat", ClientData, sErrorString) Then
                            GoTo ExitSub
                        End If

                        If CoupontypeID = CouponTypes.OptimalOutsourcingAdvanced Or CoupontypeID = CouponTypes.HOAMailersDetailed Then

                            ' The advanced Optimal and detailed HOA formats also need prior
                            ' balances and posting codes. The end date is pushed to 23:59:59 of
                            ' the same day so activity during the last day of the period is
                            ' counted; an end date at midnight of day 30 becomes 23:59:59 on day
                            ' 30.
                            wsql = "EXEC [GetStatementARTransactionBalancesByClient] " & xNullFunctions.iNull(Provider, 1, True) & "," & xNullFunctions.dNull(New Date(EndDateOverride.Year, EndDateOverride.Month, EndDateOverride.Day, 23, 59, 59), 1, True)

                            If Not DT.SelectFill(wsql, "PriorAmounts", TransData, sErrorString) Then
                                GoTo ExitSub
                            End If

                            wsql = "EXEC [LoadPostingCodes] " & xNullFunctions.iNull(Provider, 1, True)

                            If Not DT.SelectFill(wsql, "PCS", TransData, sErrorString) Then
                                GoTo ExitSub
                            End If

                        End If

                        Dim curStateLateFee As Decimal = 0
                        Dim curStateLateFeePercentage As Decimal = 0
                        Dim iStateLateDays As Integer = 0
                        Dim bStateZeroBalance As Boolean = False
                        Dim bUseDefaultStatementSettings As Boolean = False
                        Dim bStateACH As Boolean = False
                        Dim sClientCouponCode As String = ""
                        Dim sClientVendorCode As String = ""
                        Dim mailcode As String = ""
                        Dim couponcode As String = ""
                        Dim iStateFrequency As Integer
                        Dim iStateDay As Integer

                        ' The Exit For means only the first CCS row is read. With no rows, every
                        ' statement setting keeps its initial value: late fee 0, zero-balance off,
                        ' ACH off, frequency and day 0, and empty mail and coupon codes.
                        For Each SettingRow As DataRow In ClientData.Tables("CCS").Rows

                            curStateLateFee = xNullFunctions.decNull(SettingRow("StatementLateFee"), 0, True, Nothing)
                            curStateLateFeePercentage = xNullFunctions.decNull(SettingRow("StatementLateFeePercentage"), 0, True, Nothing)
                            iStateLateDays = xNullFunctions.iNull(SettingRow("StatementLateDays"), 0, True)
                            bUseDefaultStatementSettings = xNullFunctions.bNull(SettingRow("UseDefaultStatementSettings"), 0, True)

                            wbankclientcode = xNullFunctions.sNull(SettingRow("BACClientCode"), 0, True)
                            clientSuffix = xNullFunctions.sNull(SettingRow("BACClientSuffix"), 0, True)
                            ' Automated output joins code and suffix with no separator, manual
                            ' output with a hyphen: code X1 and suffix 02 give X102 or X1-02.
                            sBACsClients = wbankclientcode & IIf(Not rdoAutomatedOutput.Checked, "-", String.Empty) & clientSuffix

                            Try
                                sClientCouponCode = xNullFunctions.sNull(SettingRow("ClientCouponCode"), 0, True)
                                sClientVendorCode = xNullFunctions.sNull(SettingRow("ClientVendorCode"), 0, True)
                                mailcode = xNullFunctions.sNull(SettingRow("ClientCouponMailCode"), 0, True)
                                clientvendorcode = sClientVendorCode
                                ' A hyphen is inserted only for a three-character coupon code.
                                ' Vendor AB with coupon 123 gives AB-123, coupon 1234 gives
                                ' AB1234, and an empty coupon code gives AB.
                                couponcode = sClientVendorCode & IIf(sClientCouponCode.Length = 3, "-", "") & sClientCouponCode

                                Dim sMailSetting As String = ""

                                ' The stored mail code is converted to CouponMailSettings and
                                ' replaced by its one-letter code (B, M, C, F or X). A value that
                                ' matches none of those cases leaves mailcode empty. A value that
                                ' cannot be converted throws, the empty Catch swallows it, and
                                ' mailcode keeps the raw stored value along with any fields
                                ' already assigned above.
                                Select Case CType(mailcode, CouponMailSettings)
                                    Case CouponMailSettings.Both
                                        sMailSetting = "B"
                                    Case CouponMailSettings.MailOnly
                                        sMailSetting = "M"
                                    Case CouponMailSettings.CouponOnly
                                        sMailSetting = "C"
                                    Case CouponMailSettings.Foreign
                                        sMailSetting = "F"
                                    Case CouponMailSettings.Excluded
                                        sMailSetting = "X"
                                End Select

                                mailcode = sMailSetting
                            Catch ex As Exception
                            End Try

                            ' A client either carries its own zero-balance, frequency, day and ACH
                            ' settings or inherits the management company's defaults.
                            If Not bUseDefaultStatementSettings Then
                                bStateZeroBalance = xNullFunctions.bNull(SettingRow("ZeroBalanceStatements"), 0, True)
                                iStateFrequency = xNullFunctions.iNull(SettingRow("StatementFrequency"), 0, True)
                                ' The statement day is clamped to at least 1, so a stored 0 or
                                ' negative value becomes day 1.
                                iStateDay = Math.Max(xNullFunctions.iNull(SettingRow("StatementDay"), 0, True), 1)
                                bStateACH = xNullFunctions.bNull(SettingRow("ACHStatements"), 0, True)
                            Else
                                bStateZeroBalance = gMgmtCO.StatementZeroBalance
                                iStateFrequency = gMgmtCO.StatementFrequency
                                iStateDay = Math.Max(gMgmtCO.StatementDay, 1)
                                bStateACH = gMgmtCO.StatementACH
                            End If

                            ' When chkOnlyInclude is checked, chkZero overrides the zero-balance
                            ' setting from the client or the defaults. This only happens when a
                            ' settings row exists, because it sits inside the loop.
                            If chkOnlyInclude.Checked Then
                                bStateZeroBalance = chkZero.Checked
                            End If

                            Exit For
                        Next

                        ' A late-day count of 0, whether stored or left over because no row was
                        ' found, replaces all three late-fee values with the management defaults,
                        ' including any fixed or percentage fee the client row supplied.
                        If iStateLateDays = 0 Then
                            curStateLateFee = gMgmtCO.DefaultStatementFixedLateFee
                            curStateLateFeePercentage = gMgmtCO.DefaultStatementPercentageLateFee
                            iStateLateDays = gMgmtCO.DefaultStatementLateDay
                        End If

                        If bLimitToMinMax Then

                            ' Math.Abs(-1) always evaluates to 1, so the third argument is the
                            ' constant 1. The limited variant appends dmax before dmin and then
                            ' the end date; the unlimited one stops after the two include flags.
                            ' Either way the rows land in ClientData's List table.
                            wsql = "EXEC [LoadUnitAccountsForStatementsFromClientByBankLimit] " & _
                            xNullFunctions.iNull(Provider, 1, True) & ", " & _
                            xNullFunctions.iNull(dlgBank.BankID, 1, True) & "," & System.Math.Abs(-1) & ", " & _
                            xNullFunctions.bNull(bIncludeCurrent, 1, True) & ", " & _
                            xNullFunctions.bNull(bIncludePrior, 1, True) & ", " & _
                            xNullFunctions.decNull(dmax, 1, True, Nothing) & ", " & _
                            xNullFunctions.decNull(dmin, 1, True, Nothing) & ", " & _
                            xNullFunctions.dNull(EndDateOverride, 1, True)

                            If Not DT.SelectFill(wsql, "List", ClientData, sErrorString) Then
                                Me.Cursor = Cursors.Default
                                Application.DoEvents()
                                MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
                                GoTo ExitSub
                            End If

                        Else

                            wsql = "EXEC [LoadUnitAccountsForStatementsFromClientByBank] " & _
                            xNullFunctions.iNull(Provider, 1, True) & ", " & _
                            xNullFunctions.iNull(dlgBank.BankID, 1, True) & "," & System.Math.Abs(-1) & ", " & _
                            xNullFunctions.bNull(bIncludeCurrent, 1, True) & ", " & _
                            xNullFunctions.bNull(bIncludePrior, 1, True)

                            If Not DT.SelectFill(wsql, "List", ClientData, sErrorString) Then
                                Me.Cursor = Cursors.Default
                                Application.DoEvents()
                                MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
                                GoTo ExitSub
                            End If

                        End If

                        ' The validation posting codes are not client specific, so they are loaded
                        ' for the first client that has an id and reused for the rest of the run.
                        If TAPC Is Nothing Then
                            wsql = "EXEC [GetValidationPostingCodesWithGroupAndTAcct]"
                            TAPC = New DataSet
                            If Not DT.SelectFill(wsql, "TAPC", TAPC, sErrorString) Then
                                GoTo ExitSub
                            End If
                        End If

                        ' Copy is required because a DataTable can belong to only one DataSet.
                        ' Adding the original TAccts or ACHDat table would raise an exception,
                        ' since it already belongs to TDA or ClientData.
                        If Not TransData.Tables.Contains("TAccts") Then
                            TransData.Tables.Add(TDA.Tables("TAccts").Copy())
                        End If

                        If Not TransData.Tables.Contains("AchDat") And ClientData.Tables.Contains("ACHDat") Then
                            TransData.Tables.Add(ClientData.Tables("ACHDat").Copy())
                        End If

                        Dim CouponAlerts As New List(Of EmailAlertHelper)
                        Dim AdditionalByteDocuments As New SparseVector(Of List(Of PdfReader))


                        Dim candidateClients As List(Of DataRow)

                        ' With chkChooseOwners checked, the user ticks rows in a grid built from
                        ' List, and only rows whose first cell is true are processed. Cancelling
                        ' that dialog leaves the list empty, so the client produces no statements
                        ' but the run continues with the next client.
                        If chkChooseOwners.Checked Then
                            candidateClients = New List(Of DataRow)
                            Dim frmOwners As New frmSelectOwners($"Select Owners for {ClientNode.GetDisplayText(0)}", ClientData.Tables("List"))

                            If frmOwners.ShowDialog() = DialogResult.OK Then
                                For Each r As DataGridViewRow In frmOwners.dgMain.AllRows

                                    If xNullFunctions.bNull(frmOwners.dgMain.GetCellValue(r, 0), 0, True) Then
                                        candidateClients.Add(r.Tag)
                                    End If

                                Next
                            End If

                        Else
                            'They do not want us to filter them out so process all of them as if they just said yeah process everybody
                            candidateClients = ClientData.Tables("List").Rows.Cast(Of DataRow).ToList()
                        End If


                        qrRequests = New List(Of Common_Objects.QRRequest)

                        ' QR URLs are generated for PDF and automated runs, or when QRGenerator
                        ' reports that the current coupon type allows QR URLs (Item1 of its
                        ' tuple). The results go into qrRequests, which ProcessGroup receives.
                        If rdoPDF.Checked OrElse rdoAutomatedOutput.Checked OrElse Common_Objects.QRGenerator.IsFormatTypeAllowedForQrUrl(CoupontypeID).Item1 Then
                            StatementObject.GenerateBatchQRCodeURL(TransData, Provider, tBalAcctIDs, qrRequests, newQRCodes, QrCampaigns.Statements, dlgBank)
                        End If

                        Dim CynoViaAchList As List(Of Common_Objects.ScheduledPayments) = Nothing

                        ' Scheduled payments are fetched only for formats that
                        ' IsFormatAllowedForCynoViaScheduledPayments accepts; otherwise
                        ' ProcessGroup receives Nothing for the list.
                        If IsFormatAllowedForCynoViaScheduledPayments(CoupontypeID) Then

                            If gCynoViaAchList.ContainsKey(Provider) Then
                                CynoViaAchList = gCynoViaAchList(Provider)
                            Else
                                CynoViaAchList = Await Common_Objects.CynoViaApi.GetScheduledPaymentsAsync(gMgmtCO.CustomerID, CStr(Provider))
                                gCynoViaAchList.Add(Provider, CynoViaAchList)
                            End If

                        End If

                        ' Each selected account row becomes one ProcessGroup call, with at most
                        ' maxThreads iterations running at once. Parallel.For returns only after
                        ' every iteration has finished, so the file stage below sees the completed
                        ' accumulators. The iterations share the client-level collections and
                        ' settings passed in; the index i and the row r identify the work item.
                        Parallel.For(0, candidateClients.Count, New ParallelOptions() With {.MaxDegreeOfParallelism = maxThreads},
                            Sub(i)

                                Dim r = candidateClients(i)
                                ' Each iteration (thread) its own error messages, note, remit lines and count: nothing after the loop reads them.
                                Dim erMsg As String = "", eMsg As String = "", sClientNote As String = "", sRemitAddress As String = "", sPayableTo As String = "", iStatementCount As Integer = 0
                                ' The argument list must match ProcessGroup's signature position
                                ' by position, so adding or reordering a parameter there needs the
                                ' same change here. The coupon flag passed is the And of the
                                ' dialog choice and the client-bank setting.
                                ProcessGroup(i, AdditionalByteDocuments, batchStatements, bLimitToMinMax, dmin, dmax, bHardCopiesForAll, bSavePDF, bIgnoreHold, bSendEmailStatements, bIncludeEmailStatements, wf, wfClientFiles, gCO, gOptionDoubleNames,
                                             wftempFiles, TDA, tBalAcctIDs, erMsg, TAPC, BeginDateOverride, EndDateOverride, dueDateoverride, bPDFasInvoices, bOverrideMailMatrix, sCouponNote, StatementObject, sFileName, eMsg,
                                             sAchStatementNote, sClientNote, iStatementCount, statementtotalCount, dlgBank, drCouponSetting, pdfwDoc, pdfwCopy, OptimalData, BACStatementData, LetterStreamData, SWDXMLData, PPPData,
                                             sCouponOutputPrefix, ErrorList, CoupontypeID, wbankclientcode, clientSuffix, Maxdatacount, EmailAlerts, ClientBankAccts, sRemitAddress, sPayableTo, Provider,
                                             bincludecoupon And bClientBankCouponSetting, ClientData, TransData, curStateLateFee, curStateLateFeePercentage, iStateLateDays, bStateZeroBalance, bStateACH, mailcode, couponcode,
                                             start, CouponAlerts, r, bSupportQR, qrRequests, CynoViaAchList)

                            End Sub)

                    End If

                End If

            Next

            ' A manual run writes at most one file here, chosen by the CoupontypeID left by the
            ' last processed client. p_OutputStream is reused for that file so ExitSub can still
            ' close it.
            Dim OutputWriter As StreamWriter

            If rdoOutput.Checked Then

                Dim parameters() As System.Data.OleDb.OleDbParameter = (New System.Collections.ArrayList From {BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(CoupontypeID.ToString(), 0, True), "@GroupName", ParameterDirection.Input, 50)}).ToArray(GetType(OleDbParameter))

                Dim ds As New DataSet

                ' Re-reads the bulk settings for the final coupon type. Its SupportQRUrl value
                ' only affects the advanced Optimal header.
                If Not DT.ExecuteSPFill("[LoadBulkSettingbyGroupName]", parameters, "CouponTypeSettings", ds, BListTable) Then
                    GoTo ExitSub
                End If

                Dim support As Boolean = False

                If ds.Tables("CouponTypeSettings").Rows.Count > 0 Then

                    If ds.Tables("CouponTypeSettings").Select("SettingName = 'SupportQRUrl'").Length > 0 Then support = CBool(ds.Tables("CouponTypeSettings").Select("SettingName = 'SupportQRUrl'")(0).Item("SettingValue").ToString())
                End If

                If rdoOutput.Checked And (CoupontypeID = CouponTypes.OptimalOutsourcing Or CoupontypeID = CouponTypes.HOAMailers) Then

                    ' OptimalOutsourcing starts with 20 detail columns and widens to the largest
                    ' ARTransactionItems count, while HOAMailers takes its width from
                    ' GetMaxDetailLines and is not widened here. Message columns start at 0 and
                    ' grow to the largest ARMessages count. For example, items with 12 and 25
                    ' details give 25 detail columns, and items all under 20 keep 20.
                    Dim iMaxDetails As Integer = 20

                    If CoupontypeID = CouponTypes.HOAMailers Then
                        iMaxDetails = GetMaxDetailLines(OptimalData)
                    End If

                    Dim iMaxMessages As Integer = 0

                    ' Missing detail or message lists are replaced with empty ones, so the width
                    ' scan and OOAddItemLine can count them without null checks.
                    For Each item As OptimalOutsourceStatementObject In OptimalData

                        If CoupontypeID = CouponTypes.OptimalOutsourcing Then
                            If item.ARTransactionItems Is Nothing Then
                                item.ARTransactionItems = New ArrayList
                            End If
                            iMaxDetails = Math.Max(item.ARTransactionItems.Count, iMaxDetails)
                        End If

                        If item.ARMessages Is Nothing Then
                            item.ARMessages = New ArrayList
                        End If
                        iMaxMessages = Math.Max(item.ARMessages.Count, iMaxMessages)
                    Next

                    ' Date parts are written without zero padding and the file is opened with
                    ' FileMode.Create, so a second run of the same format on the same day replaces
                    ' the earlier file.
                    If CoupontypeID = CouponTypes.OptimalOutsourcing Then
                        sCouponOutputFilePath = sCouponOutputPrefix & "\Optimal_Statements_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"
                    ElseIf CoupontypeID = CouponTypes.HOAMailers Then
                        sCouponOutputFilePath = sCouponOutputPrefix & "\HOAMailers_Statements_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"
                    End If

                    p_OutputStream = New FileStream(sCouponOutputFilePath, FileMode.Create, FileAccess.Write)
                    OutputWriter = New StreamWriter(p_OutputStream)

                    If CoupontypeID = CouponTypes.OptimalOutsourcing Then
                        OOAddHeaderLine(OutputWriter, iMaxMessages, iMaxDetails)
                    ElseIf CoupontypeID = CouponTypes.HOAMailers Then
                        AddHOAMailersHeaderLine(OutputWriter, iMaxMessages, iMaxDetails)
                    End If

                    ' OptimalOutsourcing and HOAMailers items are both written by OOAddItemLine
                    ' with the widths computed above; only the header line differs. The first
                    ' failing item shows its error and abandons the file, leaving the rows already
                    ' written in place.
                    For Each item As OptimalOutsourceStatementObject In OptimalData
                        sStateTotalpages += 1

                        If Not OOAddItemLine(item, OutputWriter, iMaxMessages, iMaxDetails, sErrorString) Then
                            Me.Cursor = Cursors.Default
                            Application.DoEvents()
                            MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
                            OutputWriter.Close()
                            GoTo ExitSub
                        End If
                    Next

                    ' Errors raised while closing the writer and stream are added to the error list.
                    Try
                        ' Flushing the writer before the stream moves its buffered text into the
                        ' FileStream before either is closed.
                        OutputWriter.Flush()
                        p_OutputStream.Flush()
                        OutputWriter.Close()
                        p_OutputStream.Close()
                    Catch ex As Exception
                        ErrorList.Add(ex.Message)
                    End Try

                ElseIf rdoOutput.Checked And CoupontypeID = CouponTypes.LetterStream Then

                    sCouponOutputFilePath = sCouponOutputPrefix & "\LetterStream_Statements_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"

                    p_OutputStream = New FileStream(sCouponOutputFilePath, FileMode.Create, FileAccess.Write)
                    OutputWriter = New StreamWriter(p_OutputStream)

                    ' Each LetterStream record becomes one comma-separated line. Every field goes
                    ' through appendItem, and a comma follows every field except the last, so
                    ' three fields produce two commas.
                    For Each item As LetterStreamObject In LetterStreamData
                        sStateTotalpages += 1

                        Dim sLine As String = ""
                        Dim iIndex As Integer = 0

                        For Each sItem As String In item.ARFileItems
                            sLine &= BelteLin.ClientCouponOutput.appendItem(sItem, True)

                            If iIndex < item.ARFileItems.Count - 1 Then
                                sLine &= ","
                            End If

                            iIndex += 1
                        Next

                        OutputWriter.WriteLine(sLine)
                    Next

                    Try
                        OutputWriter.Flush()
                        p_OutputStream.Flush()
                        OutputWriter.Close()
                        p_OutputStream.Close()
                    Catch ex As Exception
                    End Try

                ElseIf rdoOutput.Checked And (CoupontypeID = CouponTypes.OptimalOutsourcingAdvanced Or CoupontypeID = CouponTypes.HOAMailersDetailed) Then

                    If CoupontypeID = CouponTypes.OptimalOutsourcingAdvanced Then
                        sCouponOutputFilePath = sCouponOutputPrefix & "\Optimal_Statements_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"
                    ElseIf CoupontypeID = CouponTypes.HOAMailersDetailed Then
                        sCouponOutputFilePath = sCouponOutputPrefix & "\HOAMailersDetailed_Statements_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"
                    End If

                    p_OutputStream = New FileStream(sCouponOutputFilePath, FileMode.Create, FileAccess.Write)
                    OutputWriter = New StreamWriter(p_OutputStream)

                    OOAddAdvancedHeaderLine(OutputWriter, Maxdatacount, support)

                    For Each item As OptimalOutsourceStatementObject In OptimalData
                        sStateTotalpages += 1

                        If Not OOAddAdvancedItemLine(item, OutputWriter, Maxdatacount, sErrorString) Then
                            Me.Cursor = Cursors.Default
                            Application.DoEvents()
                            MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
                            GoTo ExitSub
                        End If
                    Next

                    Try
                        OutputWriter.Flush()
                        p_OutputStream.Flush()
                        OutputWriter.Close()
                        p_OutputStream.Close()
                    Catch ex As Exception
                    End Try

                ElseIf rdoOutput.Checked And CoupontypeID = CouponTypes.PagePerPage Then

                    ' PagePerPage adds the hour and minute without separators or padding: 9:05
                    ' gives __95 and 9:50 gives __950.
                    sPPPFilePath = sCouponOutputPrefix & "\PagePerPage_Statements_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & "__" & Date.Now.Hour & Date.Now.Minute & ".csv"

                    p_OutputStream = New FileStream(sPPPFilePath, FileMode.Create, FileAccess.Write)
                    OutputWriter = New StreamWriter(p_OutputStream)

                    PagePerPageAddHeaderLine(OutputWriter, Maxdatacount)

                    For Each item As PPPStatementObject In PPPData
                        sStateTotalpages += 1

                        If Not pppAddItemLine(item, OutputWriter, Maxdatacount, sErrorString) Then
                            Me.Cursor = Cursors.Default
                            Application.DoEvents()
                            MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
                            GoTo ExitSub
                        End If
                    Next

                    Try
                        OutputWriter.Flush()
                        p_OutputStream.Flush()
                        OutputWriter.Close()
                        p_OutputStream.Close()
                    Catch ex As Exception
                    End Try

                ElseIf rdoOutput.Checked And CoupontypeID = CouponTypes.SouthDataMelissa Then

                    ' The .pan name combines the clientvendorcode of the last client processed
                    ' with the date, then the hour and minute separated by underscores, so runs in
                    ' different minutes get different files.
                    sCouponOutputFilePath = sCouponOutputPrefix & "\" & clientvendorcode & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & "_" & Date.Now.Hour & "_" & Date.Now.Minute & ".pan"

                    p_OutputStream = New FileStream(sCouponOutputFilePath, FileMode.Create, FileAccess.Write)
                    OutputWriter = New StreamWriter(p_OutputStream)

                    Dim writtenLines As New ArrayList

                    ' SouthDataMelissa lines are built like the LetterStream lines and then
                    ' de-duplicated. writtenLines remembers every line already written, so an
                    ' identical line is skipped and the first occurrence keeps its position. The
                    ' Contains check scans the whole list, so its cost grows with the number of
                    ' lines.
                    For Each item As SouthDataStatementObject In SWDXMLData
                        sStateTotalpages += 1

                        Dim sLine As String = ""
                        Dim iIndex As Integer = 0

                        For Each sItem As String In item.ARFileItems
                            sLine &= BelteLin.ClientCouponOutput.appendItem(sItem, True)

                            If iIndex < item.ARFileItems.Count - 1 Then
                                sLine &= ","
                            End If

                            iIndex += 1
                        Next

                        If Not writtenLines.Contains(sLine) Then
                            OutputWriter.WriteLine(sLine)
                            writtenLines.Add(sLine)
                        End If
                    Next

                    Try
                        OutputWriter.Flush()
                        p_OutputStream.Flush()
                        OutputWriter.Close()
                        p_OutputStream.Close()
                    Catch ex As Exception
                    End Try

                ElseIf rdoOutput.Checked And CoupontypeID = CouponTypes.SouthDataLexcom Then

                    sCouponOutputFilePath = sCouponOutputPrefix & "\" & clientvendorcode & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & "_" & Date.Now.Hour & "_" & Date.Now.Minute & ".pan"

                    p_OutputStream = New FileStream(sCouponOutputFilePath, FileMode.Create, FileAccess.Write)
                    OutputWriter = New StreamWriter(p_OutputStream)

                    Dim writtenLines As New ArrayList

                    For Each item As SouthDataStatementObject In SWDXMLData
                        sStateTotalpages += 1

                        Dim sLine As String = ""
                        Dim iIndex As Integer = 0

                        For Each sItem As String In item.ARFileItems
                            sLine &= BelteLin.ClientCouponOutput.appendItem(sItem, True)

                            If iIndex < item.ARFileItems.Count - 1 Then
                                sLine &= ","
                            End If

                            iIndex += 1
                        Next

                        If Not writtenLines.Contains(sLine) Then
                            OutputWriter.WriteLine(sLine)
                            writtenLines.Add(sLine)
                        End If
                    Next

                    Try
                        OutputWriter.Flush()
                        p_OutputStream.Flush()
                        OutputWriter.Close()
                        p_OutputStream.Close()
                    Catch ex As Exception
                    End Try

                ElseIf rdoOutput.Checked And CoupontypeID = CouponTypes.SouthDataACS Then

                    ' ACS and Cass differ from Melissa and Lexcom only in using appendItemNoTrim
                    ' for each field; file naming and de-duplication are the same.
                    sCouponOutputFilePath = sCouponOutputPrefix & "\" & clientvendorcode & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & "_" & Date.Now.Hour & "_" & Date.Now.Minute & ".pan"

                    p_OutputStream = New FileStream(sCouponOutputFilePath, FileMode.Create, FileAccess.Write)
                    OutputWriter = New StreamWriter(p_OutputStream)

                    Dim writtenLines As New ArrayList

                    For Each item As SouthDataStatementObject In SWDXMLData
                        sStateTotalpages += 1

                        Dim sLine As String = ""
                        Dim iIndex As Integer = 0

                        For Each sItem As String In item.ARFileItems
                            sLine &= BelteLin.ClientCouponOutput.appendItemNoTrim(sItem, True)

                            If iIndex < item.ARFileItems.Count - 1 Then
                                sLine &= ","
                            End If

                            iIndex += 1
                        Next

                        If Not writtenLines.Contains(sLine) Then
                            OutputWriter.WriteLine(sLine)
                            writtenLines.Add(sLine)
                        End If
                    Next

                    Try
                        OutputWriter.Flush()
                        p_OutputStream.Flush()
                        OutputWriter.Close()
                        p_OutputStream.Close()
                    Catch ex As Exception
                    End Try

                ElseIf rdoOutput.Checked And CoupontypeID = CouponTypes.Cass Then

                    sCouponOutputFilePath = sCouponOutputPrefix & "\" & clientvendorcode & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & "_" & Date.Now.Hour & "_" & Date.Now.Minute & ".pan"

                    p_OutputStream = New FileStream(sCouponOutputFilePath, FileMode.Create, FileAccess.Write)
                    OutputWriter = New StreamWriter(p_OutputStream)

                    Dim writtenLines As New ArrayList

                    For Each item As SouthDataStatementObject In SWDXMLData
                        sStateTotalpages += 1

                        Dim sLine As String = ""
                        Dim iIndex As Integer = 0

                        For Each sItem As String In item.ARFileItems
                            sLine &= BelteLin.ClientCouponOutput.appendItemNoTrim(sItem, True)

                            If iIndex < item.ARFileItems.Count - 1 Then
                                sLine &= ","
                            End If

                            iIndex += 1
                        Next

                        If Not writtenLines.Contains(sLine) Then
                            OutputWriter.WriteLine(sLine)
                            writtenLines.Add(sLine)
                        End If
                    Next

                    Try
                        OutputWriter.Flush()
                        p_OutputStream.Flush()
                        OutputWriter.Close()
                        p_OutputStream.Close()
                    Catch ex As Exception
                    End Try

                ElseIf rdoOutput.Checked And CoupontypeID = CouponTypes.BankACount Then

                    ' The BAC family names its file from sBACsClients, the code and suffix of the
                    ' last client processed. iBACIndex starts at 0 for each file and is handed to
                    ' BACAddItemLine with every record.
                    sBACFilePath = sCouponOutputPrefix & "\BAC_" & sBACsClients & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"

                    p_OutputStream = New FileStream(sBACFilePath, FileMode.Create, FileAccess.Write)
                    OutputWriter = New StreamWriter(p_OutputStream)

                    Dim iBACIndex As Integer = 0

                    For Each item As BankACountStatementObject In BACStatementData
                        sStateTotalpages += 1

                        If Not BACAddItemLine(item, OutputWriter, iBACIndex, sErrorString) Then
                            Me.Cursor = Cursors.Default
                            Application.DoEvents()
                            MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
                            GoTo ExitSub
                        End If
                    Next

                    Try
                        OutputWriter.Flush()
                        p_OutputStream.Flush()
                        OutputWriter.Close()
                        p_OutputStream.Close()
                    Catch ex As Exception
                    End Try

                ElseIf rdoOutput.Checked And CoupontypeID = CouponTypes.Sungard Then

                    sBACFilePath = sCouponOutputPrefix & "\BAC_" & sBACsClients & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"

                    p_OutputStream = New FileStream(sBACFilePath, FileMode.Create, FileAccess.Write)
                    OutputWriter = New StreamWriter(p_OutputStream)

                    Dim iBACIndex As Integer = 0

                    For Each item As BankACountStatementObject In BACStatementData
                        sStateTotalpages += 1

                        If Not BACAddItemLine(item, OutputWriter, iBACIndex, sErrorString) Then
                            Me.Cursor = Cursors.Default
                            Application.DoEvents()
                            MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
                            GoTo ExitSub
                        End If
                    Next

                    Try
                        OutputWriter.Flush()
                        p_OutputStream.Flush()
                        OutputWriter.Close()
                        p_OutputStream.Close()
                    Catch ex As Exception
                    End Try

                ElseIf rdoOutput.Checked And CoupontypeID = CouponTypes.Gravic Then

                    sBACFilePath = sCouponOutputPrefix & "\BAC_" & sBACsClients & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"

                    p_OutputStream = New FileStream(sBACFilePath, FileMode.Create, FileAccess.Write)
                    OutputWriter = New StreamWriter(p_OutputStream)

                    Dim iBACIndex As Integer = 0

                    For Each item As BankACountStatementObject In BACStatementData
                        sStateTotalpages += 1

                        If Not BACAddItemLine(item, OutputWriter, iBACIndex, sErrorString) Then
                            Me.Cursor = Cursors.Default
                            Application.DoEvents()
                            MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
                            GoTo ExitSub
                        End If
                    Next

                    Try
                        OutputWriter.Flush()
                        p_OutputStream.Flush()
                        OutputWriter.Close()
                        p_OutputStream.Close()
                    Catch ex As Exception
                    End Try

                ElseIf rdoOutput.Checked And CoupontypeID = CouponTypes.Nemont Then

                    sBACFilePath = sCouponOutputPrefix & "\BAC_" & sBACsClients & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"

                    p_OutputStream = New FileStream(sBACFilePath, FileMode.Create, FileAccess.Write)
                    OutputWriter = New StreamWriter(p_OutputStream)

                    Dim iBACIndex As Integer = 0

                    For Each item As BankACountStatementObject In BACStatementData
                        sStateTotalpages += 1

                        If Not BACAddItemLine(item, OutputWriter, iBACIndex, sErrorString) Then
                            Me.Cursor = Cursors.Default
                            Application.DoEvents()
                            MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
                            GoTo ExitSub
                        End If
                    Next

                    Try
                        OutputWriter.Flush()
                        p_OutputStream.Flush()
                        OutputWriter.Close()
                        p_OutputStream.Close()
                    Catch ex As Exception
                    End Try

                ElseIf rdoOutput.Checked AndAlso (CoupontypeID = CouponTypes.StateGovernment OrElse CoupontypeID = CouponTypes.BAC) Then

                    ' StateGovernment and BAC go through the same BAC writer as the branches
                    ' above. This branch tests with AndAlso and OrElse, which gives the same
                    ' result here as And and Or.
                    sBACFilePath = sCouponOutputPrefix & "\BAC_" & sBACsClients & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"

                    p_OutputStream = New FileStream(sBACFilePath, FileMode.Create, FileAccess.Write)
                    OutputWriter = New StreamWriter(p_OutputStream)

                    Dim iBACIndex As Integer = 0

                    For Each item As BankACountStatementObject In BACStatementData
                        sStateTotalpages += 1

                        If Not BACAddItemLine(item, OutputWriter, iBACIndex, sErrorString) Then
                            Me.Cursor = Cursors.Default
                            Application.DoEvents()
                            MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
                            GoTo ExitSub
                        End If
                    Next

                    Try
                        OutputWriter.Flush()
                        p_OutputStream.Flush()
                        OutputWriter.Close()
                        p_OutputStream.Close()
                    Catch ex As Exception
                    End Try

                End If

            End If

            ' Automated delivery picks its writer by the assignment's printer provider, not by
            ' CoupontypeID. wf is set here because automated mode stops at the start when no
            ' assignment exists.
            If rdoAutomatedOutput.Checked Then

                Select Case wf.Provider.PrinterProvider

                    ' The Generic provider prints the client files gathered in wfClientFiles, and
                    ' PrintThis reports failures through BListTable.
                    Case PrintingProviders.Generic

                        If Not New ThirdPartyPrinting.PrintJob().PrintThis(wf, ThirdPartyPrinting.Assignment.PrintJobTypes.Statements, wfClientFiles, False, wf.ProviderOptions, SharedObjects.Globals.gUsr, "", BListTable) Then
                            MsgBox(BListTable, MsgBoxStyle.Exclamation, gBrandName)
                            GoTo ExitSub
                        End If

                    Case PrintingProviders.OptimalOutsourcing

                        ' Automated file names have no leading backslash because the automated
                        ' prefix already ends with one. The Using blocks close the file before
                        ' TransmitFileOptimalOutsourcing reads it, and a GoTo out of them still
                        ' disposes the writer and the stream.
                        sCouponOutputFilePath = sCouponOutputPrefix & "Optimal_Statements_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"

                        Using fsOptimal As New FileStream(sCouponOutputFilePath, FileMode.Create, FileAccess.Write)
                            Using swOptimal As New StreamWriter(fsOptimal)

                                Dim iMaxDetails As Integer = 20
                                Dim iMaxMessages As Integer = 0

                                For Each item As OptimalOutsourceStatementObject In OptimalData

                                    If item.ARTransactionItems Is Nothing Then
                                        item.ARTransactionItems = New ArrayList
                                    End If
                                    iMaxDetails = Math.Max(item.ARTransactionItems.Count, iMaxDetails)

                                    If item.ARMessages Is Nothing Then
                                        item.ARMessages = New ArrayList
                                    End If
                                    iMaxMessages = Math.Max(item.ARMessages.Count, iMaxMessages)
                                Next

                                OOAddHeaderLine(swOptimal, iMaxMessages, iMaxDetails)

                                For Each item As OptimalOutsourceStatementObject In OptimalData
                                    sStateTotalpages += 1

                                    If Not OOAddItemLine(item, swOptimal, iMaxMessages, iMaxDetails, sErrorString) Then
                                        Me.Cursor = Cursors.Default
                                        Application.DoEvents()
                                        MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
                                        GoTo ExitSub
                                    End If
                                Next

                            End Using
                        End Using

                        If Not New ThirdPartyPrinting.PrintJob().TransmitFileOptimalOutsourcing(ThirdPartyPrinting.Assignment.PrintJobTypes.Statements, sCouponOutputFilePath, wf.ProviderOptions, SharedObjects.Globals.gUsr, BListTable) Then
                            MsgBox(BListTable, MsgBoxStyle.Exclamation, gBrandName)
                            GoTo ExitSub
                        End If

                    Case PrintingProviders.SouthData

                        ' Each submission is staged in a new folder named by a fresh GUID under
                        ' the automated prefix, so files from earlier runs are not zipped with
                        ' this one. The zip goes into the temp folder under the unified user
                        ' settings path, named with the same GUID.
                        Dim sGuid As String = Guid.NewGuid().ToString()
                        Dim sSettingsPath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                        Dim sOrderFolder As String = sCouponOutputPrefix & sGuid & "\"
                        ' The XML file takes its name from the clientvendorcode of the last client
                        ' processed.
                        Dim sXmlFileName As String = clientvendorcode & ".xml"
                        Dim sXmlFilePath As String = sOrderFolder & sXmlFileName
                        Dim sZipFilePath As String = sSettingsPath & "temp\" & sGuid & ".zip"

                        If Not Directory.Exists(sOrderFolder) Then
                            Directory.CreateDirectory(sOrderFolder)
                        End If

                        Dim orderSoftware As New SouthData3rdParty.OrderSoftware
                        orderSoftware.Name = "Northbeam Billing"
                        orderSoftware.Version = "5.0"

                        Dim orderClient As New SouthData3rdParty.OrderClient
                        orderClient.ClientNumber = "<CLIENT_NUMBER>"

                        Dim productType As New SouthData3rdParty.ProdType
                        productType.ProductType = SouthData3rdParty.ProductTypeT.Statement
                        productType.SDI = "<PRODUCT_SDI>"
                        productType.ProductTypeSpecified = True

                        Dim orderGroup As New SouthData3rdParty.GroupType
                        orderGroup.AssnID = "<ASSN_ID>"
                        orderGroup.Product = productType
                        orderGroup.Website = "https://www.northbeam-billing.example/"

                        Dim records As New List(Of SouthData3rdParty.RecordsTypeRec)

                        ' Each SouthDataStatementObject becomes one record, numbered by its
                        ' zero-based position in SWDXMLData.
                        For iRecord As Integer = 0 To SWDXMLData.Count - 1

                            Dim statementItem As SouthDataStatementObject = SWDXMLData(iRecord)

                            Dim statement As New SouthData3rdParty.statementType
                            statement.BeginBalance = statementItem.XMLFileItemsHelper.BeginningBalance
                            statement.BeginBalanceSpecified = True
                            statement.Date = statementItem.XMLFileItemsHelper.StatementDate
                            statement.DateSpecified = True
                            statement.EndBalanceSpecified = False
                            statement.LastPmtAmtSpecified = False
                            statement.LastPmtDateSpecified = False
                            statement.TotalCredits = statementItem.XMLFileItemsHelper.CurrentCredits
                            statement.TotalCreditsSpecified = True

                            ' Negative payment amounts are set to 0, so -12.50 becomes 0.
                            ' TotalPaymentAmtSpecified is False, and XmlSerializer omits a member
                            ' whose matching Specified property is False, so this amount, the end
                            ' balance and the last-payment members are left out of the XML.
                            If statementItem.XMLFileItemsHelper.PaymentAmount < 0D Then
                                statement.TotalPaymentAmt = 0D
                            Else
                                statement.TotalPaymentAmt = statementItem.XMLFileItemsHelper.PaymentAmount
                            End If

                            statement.TotalPaymentAmtSpecified = False

                            Dim detailLines As New ArrayList

                            ' Each statement line becomes a choice-element detail line. Items and
                            ' ItemsElementName are parallel arrays, so every value added to
                            ' lineValues must have its element name at the same index in
                            ' choiceTypes.
                            For iLine As Integer = 0 To statementItem?.LineItems.Count - 1

                                Dim choiceTypes As New List(Of SouthData3rdParty.ItemsChoiceType1)
                                Dim lineValues As New ArrayList
                                Dim lineItem As ThirdPartyPrinting.SouthDataXMLStatementLineItem = statementItem.LineItems(iLine)

                                choiceTypes.Add(SouthData3rdParty.ItemsChoiceType1.Date)
                                lineValues.Add(lineItem.Date)

                                choiceTypes.Add(SouthData3rdParty.ItemsChoiceType1.Reference)
                                lineValues.Add(lineItem.Reference)

                                ' Quantity is written only when positive. A zero quantity drops
                                ' both the value and its element name, which keeps the two arrays
                                ' aligned.
                                If lineItem.Quantity > 0 Then
                                    choiceTypes.Add(SouthData3rdParty.ItemsChoiceType1.Quantity)
                                    lineValues.Add(lineItem.Quantity)
                                End If

                                choiceTypes.Add(SouthData3rdParty.ItemsChoiceType1.Description)
                                ' Descriptions are shortened to 30 characters by Truncate before
                                ' serialization.
                                lineValues.Add(Truncate(lineItem.Description, 30))

                                choiceTypes.Add(SouthData3rdParty.ItemsChoiceType1.Price)
                                lineValues.Add(lineItem.Price)

                                choiceTypes.Add(SouthData3rdParty.ItemsChoiceType1.Amount)
                                lineValues.Add(lineItem.Amount)

                                Dim detailLine As New SouthData3rdParty.StmtDetailsTypeDetailLine
                                detailLine.Items = lineValues.ToArray(GetType(Object))
                                detailLine.ItemsElementName = choiceTypes.ToArray()
                                ' Sequence numbers restart at 0 for each statement.
                                detailLine.Sequence = iLine.ToString()

                                detailLines.Add(detailLine)
                            Next

                            statement.StmtDetails = detailLines.ToArray(GetType(SouthData3rdParty.StmtDetailsTypeDetailLine))

                            Dim record As New SouthData3rdParty.RecordsTypeRec
                            record.Item = iRecord.ToString()
                            record.Item1 = statement

                            Dim address As New SouthData3rdParty.AddressType
                            address.Name1 = statementItem.XMLFileItemsHelper.DisplayName1

                            ' Optional address parts are set only when present: Name2 when the
                            ' second display name is non-empty, Street1 when the second address
                            ' line is not Nothing, and Country when it has non-blank text. Unset
                            ' members stay Nothing, and by default XmlSerializer writes no element
                            ' for them.
                            If statementItem.XMLFileItemsHelper.DisplayName2 <> "" Then
                                address.Name2 = statementItem.XMLFileItemsHelper.DisplayName2
                            End If

                            ' The first recipient address line goes into Name3 rather than a
                            ' street field; only the second line fills Street1.
                            address.Name3 = statementItem.XMLFileItemsHelper.RecipientAddress1

                            If statementItem.XMLFileItemsHelper.RecipientAddress2 IsNot Nothing Then
                                address.Street1 = statementItem.XMLFileItemsHelper.RecipientAddress2
                            End If

                            address.City = statementItem.XMLFileItemsHelper.RecipientCity
                            address.State = statementItem.XMLFileItemsHelper.RecipientState
                            address.Zip = statementItem.XMLFileItemsHelper.RecipientZip

                            If statementItem.XMLFileItemsHelper.RecipientCountry IsNot Nothing AndAlso statementItem.XMLFileItemsHelper.RecipientCountry.Trim() <> "" Then
                                address.Country = statementItem.XMLFileItemsHelper.RecipientCountry
                            End If

                            Dim recordData As New SouthData3rdParty.dataType
                            recordData.Account = statementItem.XMLFileItemsHelper.AccountNumber
                            recordData.Address = address
                            recordData.FirstPmtNum = statementItem.XMLFileItemsHelper.FirstPaymentNumber
                            recordData.Interval = statementItem.XMLFileItemsHelper.Interval
                            recordData.NumPays = CStr(statementItem.XMLFileItemsHelper.NumberOfPays)

                            record.Data = recordData

                            records.Add(record)
                        Next

                        orderGroup.Records = records.ToArray()
                        orderClient.Group = New SouthData3rdParty.GroupType() {orderGroup}

                        Dim order As New SouthData3rdParty.Order
                        order.Software = orderSoftware
                        order.FileVersion = "1.0"
                        order.Client = New SouthData3rdParty.OrderClient() {orderClient}

                        ' The xsi prefix is registered so the serialized root declares that
                        ' namespace. The second entry declares a prefix named
                        ' noNamespaceSchemaLocation whose value is the schema file name.
                        Dim serializer As New XmlSerializer(order.GetType())
                        Dim namespaces As New XmlSerializerNamespaces
                        namespaces.Add("xsi", "http://www.w3.org/2001/XMLSchema-instance")
                        namespaces.Add("noNamespaceSchemaLocation", "FlexBill.xsd")

                        ' The XML is written in ISO-8859-1, and bAppend False makes the
                        ' StreamWriter overwrite any existing file of the same name.
                        Dim xmlEncoding As Encoding = Encoding.GetEncoding("ISO-8859-1")
                        Dim bAppend As Boolean = False

                        Using xmlWriter As TextWriter = New StreamWriter(sXmlFilePath, bAppend, xmlEncoding)
                            serializer.Serialize(xmlWriter, order, namespaces)
                        End Using

                        Dim fileMappings As New ArrayList
                        Dim tppFunctions As New ThirdPartyPrinting.Functions
                        Dim sResult As String = ""
                        Dim iStatusCode As Integer = 0
                        Dim sStatusMessage As String = ""
                        Dim sUserName As String = "statementuser"
                        Dim sPassword As String = tppFunctions.GetMD5HashData("<PASSWORD>")
                        Dim sApiKey As String = "<API_KEY>"

                        Try
                            ' The order folder's contents are zipped at the fastest compression
                            ' level, without the folder itself at the root. A zip failure shows
                            ' the full exception and ends the run.
                            System.IO.Compression.ZipFile.CreateFromDirectory(sOrderFolder, sZipFilePath, System.IO.Compression.CompressionLevel.Fastest, False)
                            GCwrap.Collect()
                            GCwrap.WaitForPendingFinalizers()
                        Catch ex As Exception
                            MsgBox(ex.ToString(), MsgBoxStyle.Exclamation, gBrandName)
                            GoTo ExitSub
                        End Try

                        Try
                            ' The zip is streamed to the WCF client's OrderFlexBill with an empty
                            ' file-mapping array. Any status code other than 200 shows the
                            ' returned message and ends the run, as does an exception from the
                            ' call.
                            Using zipStream As New FileStream(sZipFilePath, FileMode.Open, FileAccess.Read)
                                Dim client As New ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.SmartConnectClient
                                client.OrderFlexBill(fileMappings.ToArray(GetType(ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.FileMapping)), sResult, sPassword, iStatusCode, sStatusMessage, sApiKey, sUserName, zipStream)
                            End Using

                            If iStatusCode <> 200 Then
                                MsgBox(sStatusMessage, MsgBoxStyle.Exclamation, gBrandName)
                                GoTo ExitSub
                            End If
                        Catch ex As Exception
                            MsgBox(ex.ToString(), MsgBoxStyle.Exclamation, gBrandName)
                            GoTo ExitSub
                        End Try

                    Case PrintingProviders.HOAMailers

                        sCouponOutputFilePath = sCouponOutputPrefix & "HOAMailers_Statements_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"

                        Using fsMailers As New FileStream(sCouponOutputFilePath, FileMode.Create, FileAccess.Write)
                            Using swMailers As New StreamWriter(fsMailers)

                                ' The detail width starts from GetMaxDetailLines and, unlike the
                                ' manual HOAMailers branch, is widened further to the largest
                                ' ARTransactionItems count.
                                Dim iMaxDetails As Integer = GetMaxDetailLines(OptimalData)
                                Dim iMaxMessages As Integer = 0

                                For Each item As OptimalOutsourceStatementObject In OptimalData

                                    If item.ARTransactionItems Is Nothing Then
                                        item.ARTransactionItems = New ArrayList
                                    End If
                                    iMaxDetails = Math.Max(item.ARTransactionItems.Count, iMaxDetails)

                                    If item.ARMessages Is Nothing Then
                                        item.ARMessages = New ArrayList
                                    End If
                                    iMaxMessages = Math.Max(item.ARMessages.Count, iMaxMessages)
                                Next

                                AddHOAMailersHeaderLine(swMailers, iMaxMessages, iMaxDetails)

                                For Each item As OptimalOutsourceStatementObject In OptimalData
                                    sStateTotalpages += 1

                                    If Not OOAddItemLine(item, swMailers, iMaxMessages, iMaxDetails, sErrorString) Then
                                        Me.Cursor = Cursors.Default
                                        Application.DoEvents()
                                        MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
                                        GoTo ExitSub
                                    End If
                                Next

                            End Using
                        End Using

                        ' TransmitFileHOAMailers receives Provider, which at this point holds the
                        ' id of the last client processed.
                        If Not New ThirdPartyPrinting.PrintJob().TransmitFileHOAMailers(ThirdPartyPrinting.Assignment.PrintJobTypes.Statements, sCouponOutputFilePath, wf.ProviderOptions, Provider, BListTable) Then
                            MsgBox(BListTable, MsgBoxStyle.Exclamation, gBrandName)
                            GoTo ExitSub
                        End If

                    Case PrintingProviders.PagePerPage

                        sCouponOutputFilePath = sCouponOutputPrefix & "PagePerPage_Statements_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"

                        Using fsPPP As New FileStream(sCouponOutputFilePath, FileMode.Create, FileAccess.Write)
                            Using swPPP As New StreamWriter(fsPPP)

                                PagePerPageAddHeaderLine(swPPP, Maxdatacount)

                                ' The count is reset so that the value passed to
                                ' TransmitFilePagePerPage equals the number of PPPData records
                                ' written: 40 records give 40.
                                sStateTotalpages = 0

                                For Each item As PPPStatementObject In PPPData
                                    sStateTotalpages += 1

                                    If Not pppAddItemLine(item, swPPP, Maxdatacount, sErrorString) Then
                                        Me.Cursor = Cursors.Default
                                        Application.DoEvents()
                                        MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
                                        GoTo ExitSub
                                    End If
                                Next

                            End Using
                        End Using

                        If Not New ThirdPartyPrinting.PrintJob().TransmitFilePagePerPage(ThirdPartyPrinting.Assignment.PrintJobTypes.Statements, sCouponOutputFilePath, wf.ProviderOptions, Provider, sStateTotalpages, BListTable) Then
                            MsgBox(BListTable, MsgBoxStyle.Exclamation, gBrandName)
                            GoTo ExitSub
                        End If

                    Case PrintingProviders.BankACount

                        ' BankACount writes through OutputWriter inside a Using that disposes only
                        ' the FileStream, so the explicit Flush is what moves the buffered lines
                        ' into the file before the stream closes.
                        sBACFilePath = sCouponOutputPrefix & "\BAC_" & sBACsClients & "_" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".csv"

                        Using fsBAC As New FileStream(sBACFilePath, FileMode.Create, FileAccess.Write)

                            OutputWriter = New StreamWriter(fsBAC)

                            Dim iBACIndex As Integer = 0

                            For Each item As BankACountStatementObject In BACStatementData
                                sStateTotalpages += 1

                                If Not BACAddItemLine(item, OutputWriter, iBACIndex, sErrorString) Then
                                    Me.Cursor = Cursors.Default
                                    Application.DoEvents()
                                    MsgBox(sErrorString, MsgBoxStyle.Exclamation, gBrandName)
                                    GoTo ExitSub
                                End If
                            Next

                            OutputWriter.Flush()

                        End Using

                        If Not New ThirdPartyPrinting.PrintJob().TransmitFileBankACount(ThirdPartyPrinting.Assignment.PrintJobTypes.Statements, sBACFilePath, wf.ProviderOptions, Provider, sStateTotalpages, SharedObjects.Globals.gUsr, BListTable) Then
                            MsgBox(BListTable, MsgBoxStyle.Exclamation, gBrandName)
                            GoTo ExitSub
                        End If

                End Select

            End If

            ' The combined PDF is closed here on the normal path, and ExitSub closes it again.
            ' Both closes sit in Try blocks that ignore any exception the second close raises.
            If pdfwCopy IsNot Nothing Then
                Try
                    pdfwCopy.Close()
                Catch ex As Exception
                End Try
            End If

            Dim finish As Date = Date.Now

            Dim bErrors As Boolean = False

            If ErrorList IsNot Nothing AndAlso ErrorList.Count > 0 Then
                bErrors = True
            End If

            EmailAlerts.Exists(Function(c) Not c.Successful)

            Me.Cursor = Cursors.Default
            Application.DoEvents()

            ' Elapsed seconds are split into hours, minutes and seconds. 3725 seconds give 62
            ' minutes and 1 hour; the Mod steps then leave 5 seconds and 2 minutes, shown as 1
            ' hour 2 minutes and 5 seconds.
            Dim iSeconds As Integer = CInt(DateDiff(DateInterval.Second, start, finish))
            Dim iMinutes As Integer = CInt(Math.Floor(iSeconds / 60))
            Dim iHours As Integer = CInt(Math.Floor(iMinutes / 60))

            iSeconds = iSeconds Mod 60
            iMinutes = iMinutes Mod 60

            ' The hour part appears only when nonzero, and each unit uses the singular word only
            ' when its value is exactly 1.
            Dim sElapsed As String = IIf(iHours > 0, iHours & IIf(iHours = 1, " hour ", " hours "), "") & iMinutes.ToString() & IIf(iMinutes = 1, " minute and ", " minutes and ") & iSeconds.ToString() & IIf(iSeconds = 1, " second", " seconds")

            MsgBox("Statements processed in " & sElapsed & "." & IIf(bErrors, vbCrLf & "Some errors were encountered.", ""))

            Try
                If EmailAlerts IsNot Nothing AndAlso EmailAlerts.Count > 0 Then

                    Dim bAttempted As Boolean = False

                    For Each alert As EmailAlertHelper In EmailAlerts
                        If alert.Attempted Then
                            bAttempted = True
                            Exit For
                        End If
                    Next

                    ' The email report is built only if at least one alert was attempted. A report
                    ' failure is added to ErrorList and forces the error dialog below. Any
                    ' exception in this block is swallowed so the run can still finish its
                    ' summary.
                    If bAttempted Then
                        Dim reportData As New CommonClasses.EmailAlertReportData(0, "Run Statements", "", False, EmailAlerts)
                        Dim report As New Reports.EmailAlertReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), reportData, 0, "Statement Email Report", EmailReportTypes.Statements)

                        If Not report.RunReport(BListTable) Then
                            ErrorList.Add("Error generating Statement Email Report: " & BListTable)
                            bErrors = True
                        ElseIf MessageBox.Show("A Statement Email Report has been generated. Would you like to view it now?", "Statement Email Report", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            ReportGenUtility.Functions.ShowReportViewer(report, False)
                        End If
                    End If

                End If
            Catch ex As Exception
            End Try

            ' The error dialog lists every ErrorList entry, including clients skipped for missing
            ' configuration or unsupported formats and any report failure.
            If bErrors Then
                Dim frmErrors As New SharedObjects.frmErrorList("Statement Errors Encountered", ErrorList)
                frmErrors.ShowDialog()
            End If

            ' Results are opened only when sStateTotalpages, counted by the file-writing loops
            ' above, is greater than zero. A PDF run then opens every file in wftempFiles with its
            ' associated program; any other run opens sCouponOutputPrefix in Explorer. Launch
            ' failures are ignored.
            Try
                If sStateTotalpages > 0 Then
                    If rdoPDF.Checked Then
                        For Each sPdfFile As String In wftempFiles
                            Process.Start(sPdfFile)
                        Next
                    Else
                        Process.Start("explorer.exe", sCouponOutputPrefix)
                    End If
                End If
            Catch ex As Exception
            End Try

        Catch ex As Exception
            ' An exception not handled elsewhere in the run is shown as a bare message. Control
            ' then falls through to reset the cursor and reaches ExitSub, so the open output is
            ' still closed.
            MsgBox(ex.Message)
        End Try

        Me.Cursor = Cursors.Default
        Application.DoEvents()

' Every GoTo ExitSub and the normal end arrive here, and both closes ignore errors. p_OutputStream
' refers only to the last stream assigned to it, so only that stream is closed at this point.
ExitSub:

        If pdfwCopy IsNot Nothing Then
            Try
                pdfwCopy.Close()
            Catch ex As Exception
            End Try
        End If

        If p_OutputStream IsNot Nothing Then
            Try
                p_OutputStream.Close()
            Catch ex As Exception
            End Try
        End If

    End Function

End Class
