' Main-form handlers for report groups, account-number generation, one-time ACH files, central
' disbursing, lockbox validation files and a hidden customer-ID key sequence. Most handlers open a
' dialog and then hand its result to a worker object or another form. The ACH and validation
' handlers walk the user through a chain of modal dialogs and leave early whenever one is
' cancelled. The validation flow stores each choice in mValidation* fields before it starts the
' bwValidation background worker. Several handlers wrap their work in MethodTimeLogger
' Enter/Fault/Log calls, so timing is logged on every exit path and unexpected errors are logged
' and rethrown.
Imports Caliber
Imports Common_Objects
Imports System.ComponentModel
Imports System.Reflection
Imports AlmeVo
Imports AlmeVo.Enums
Imports UtilityClasses


Namespace Global.Caliber
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm



    Private Sub RunAdHocReportGroupToolStripMenuItem_Click(sender As Object, e As EventArgs) _
            Handles RunAdHocReportGroupToolStripMenuItem.ItemClick

        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Reports.Run Ad-Hoc Report Group", New Object() {sender, e}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew
        Try
            Dim RGM As New ReportGroupMgmt
            Dim errStr As String = ""
            Dim clients As New ArrayList
            ' The second value of the admin tree's selected node picks the client set: if it
            ' contains "D:", only the current division's clients are used, otherwise every client
            ' is.
            If mAdmin.fTV.SelectedNode.GetValue(1).ToString.Contains("D:") Then
                clients = gCore.CurrentDivision.Clients
            Else
                clients = gCore.Clients.GetAllClients
            End If
            ' RunAdHocReportGroup returns False and fills errStr on failure; the error is shown
            ' but not thrown, so a failed run still reaches Finally and logs its timing.
            If Not RGM.RunAdHocReportGroup(clients, errStr) Then
                MsgBox(errStr, vbOKOnly + vbExclamation, gBrandName)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Reports.Run Ad-Hoc Report Group")
        End Try
    End Sub

    Private Sub ManageReportGroupsToolStripMenuItem_Click(sender As Object, e As EventArgs) _
            Handles ManageReportGroupsToolStripMenuItem.ItemClick
        Dim RGM As New ReportGroupMgmt
        RGM.ManageReportGroups()
    End Sub

    Private Sub GenerateAccountNumbersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles _
        GenerateAccountNumbersToolStripMenuItem.ItemClick
        ' Users without the Administrator role property get no dialog and no message; the click
        ' just does nothing.
        If SharedObjects.gUsr.CheckRoleProperty("Administrator") Then
            Dim fS As New frmAccountNumberGenerator(gCore.Clients.GetAllClientsFull, False)
            fS.ShowDialog()
        End If
    End Sub

    Private Sub mniGenerateOneTimeACHFile_Click(sender As Object, e As EventArgs) Handles _
        mniGenerateOneTimeACHFile.ItemClick

        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "ACH.Generate ACH File.One-time", New Object() {sender, e}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew

        Try
            ' The inner Try exists so the Exit Try cancel paths and any workflow exception end up
            ' here, after the inner End Try. The outer Finally then still resets the cursor and
            ' logs timing; workflow errors are shown in a message box rather than rethrown.
            Try
                Dim B As Bank = Nothing
                Dim fB As New frmBankSelector
                If fB.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    Exit Try
                End If
                B = fB.CurBank

                Dim dtActual As Date = Date.Today
                Dim dtEffective As Date = Date.Today
                Dim ABF As BelteLin.ACHFileGeneration
                ' The file builder is created from the chosen bank's UnbalancedACH setting before
                ' any client data is loaded.
                ABF = New BelteLin.ACHFileGeneration(B.UnbalancedACH)
                Dim errStr As String = ""
                Dim fpLB As String = ""
                Dim sql As String = ""
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()

                Dim ds As New DataSet
                ' Loads the one-time ACH clients for the chosen bank into ds; the selection form
                ' and the later row filtering read its "Clients" and "PPUnits" tables.
                sql = "EXEC GetOneTimeACHClientsPerBank " & xNullFunctions.iNull(B.BankID, 1, True)
                If Not Globals.DT.SelectFill(sql, "Clients", ds, errStr) Then
                    MsgBox(errStr, vbExclamation, gBrandName)
                    Exit Try
                End If

                Dim fC As New frmClientAndUnitAccountSelect(DT, xNullFunctions.iNull(B.BankID, 1, True), ds, "OT", True)
                Me.Cursor = Cursors.Default
                Application.DoEvents()
                If fC.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    Exit Try
                End If

                ' dtActual stays today, while the effective date passed to BuildNachaFile comes
                ' from this dialog.
                Dim sDate As New SharedObjects.frmSelectDate("Select Effective Date for ACH File")
                If sDate.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    Exit Try
                End If
                dtEffective = sDate.SelectedDate

                Dim clientIDs As ArrayList = fC.SelectedClients
                Dim unitAccts As ArrayList = fC.SelectedUnitAccounts
                Dim PPs As ArrayList = fC.SelectedPaymentPlans
                Dim NACHADescription As String = fC.Description
                mACHRunAutoApplication = fC.RunAutoApplication
                ' Get client ids from ds for clients no selected (delete those records from ds)
                ' Get Unit Accounts from ds for unit accts not selected and ACH PPs not selected (delete those records ds)

                Dim ar As New ArrayList
                ' Rows are gathered in ar and deleted after both loops, because deleting rows
                ' while enumerating the same Rows collection would change it mid-loop.
                For Each dr As DataRow In ds.Tables("Clients").Rows
                    If Not clientIDs.Contains(xNullFunctions.iNull(dr.Item("ClientID"), 0, True)) Then
                        ar.Add(dr)
                    End If
                Next
                For Each dr As DataRow In ds.Tables("PPUnits").Rows
                    ' A unit-account row is dropped if either its unit account or its ACH payment
                    ' plan was not selected. Rows that pass both checks have Hold cleared so they
                    ' are included in the file.
                    If Not unitAccts.Contains(xNullFunctions.iNull(dr.Item("UnitAccountID"), 0, True)) Or Not PPs.Contains(xNullFunctions.iNull(dr.Item("ACHPaymentPlanID"), 0, True)) Then
                        ar.Add(dr)
                    Else
                        dr.Item("Hold") = False
                    End If
                Next
                For Each dr As DataRow In ar
                    dr.Delete()
                Next
                ' Only the Clients table accepts its changes, so deleted client rows are removed
                ' outright while deleted PPUnits rows stay in the Deleted row state.
                ds.Tables("Clients").AcceptChanges()

                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                ' On success BuildNachaFile sets fpLB to the saved file's path; on failure it
                ' fills errStr, and the cursor is restored before the message appears.
                If Not ABF.BuildNachaFile(errStr, fpLB, ds, B, dtActual, NACHADescription, dtEffective, True, False, DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, "", mACHRunAutoApplication, _
                                          B.BankFormatID) _
                Then
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()

                    MsgBox(errStr, vbExclamation, gBrandName)
                    Exit Try
                End If
                Me.Cursor = Cursors.Default
                Application.DoEvents()

                MsgBox("The NACHA file has been successfully generated and saved at: " & vbNewLine & fpLB, vbOKOnly + vbInformation, gBrandName)
                ' Opens the generated file with the shell's associated program.
                Process.Start(fpLB)
            Catch ex As Exception
                MsgBox(ex.Message, vbOKOnly + vbExclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            Me.Cursor = Cursors.Default
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "ACH.Generate ACH File.One-time")
        End Try
    End Sub

    Private Sub tsbCentralDisbursing_Click(sender As Object, e As EventArgs) Handles _
        tsbCentralDisbursing.ItemClick
        ' DT.UseNewAPProcess chooses between the older central disbursing form and the
        ' APVBCentralDispersing version, which also receives _apInvoiceEntry.
        If Not DT.UseNewAPProcess Then
            Dim f As New frmCentralDisbursing
            f.ShowDialog()
        Else
            Dim f As New APVBCentralDispersing.frmCentralDisbursing(_apInvoiceEntry)
            ' The handler is attached only while the modal dialog is open and detached right
            ' after, so the form keeps no link to this handler once closed.
            AddHandler f.SelectedBank, AddressOf SelectedABank
            f.ShowDialog()
            RemoveHandler f.SelectedBank, AddressOf SelectedABank
        End If
    End Sub
    'variables/events added to frmMain and frmCentralDisbursing
    Public Sub SelectedABank(sender As APVBCentralDispersing.frmCentralDisbursing)
        ' Raised by the new central disbursing form. The bank chosen in bank management is pushed
        ' back into that form only when the dialog closes with OK.
        Dim bankForm As New frmBankManagement(True)
        bankForm.LoadForm(True)
        If bankForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            sender.SetBank(bankForm.Bank)
        End If
    End Sub

    Private Sub TelmeviaWebSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles _
        CaliberWebSettingsToolStripMenuItem.ItemClick
        Dim f As New frmCaliberWebMaster
        f.ShowDialog()
    End Sub

    Private Sub frmMain_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.ControlKey
                mbCTRL = True
            Case Keys.Oemtilde
                If mbShift Then
                    mbALT = True
                End If
            Case Keys.ShiftKey
                If mbCTRL Then
                    mbShift = True
                End If
            Case Keys.I
                If mbShift Then
                    mbI = True
                End If
            Case Keys.D
                If mbI Then
                    mbD = True
                End If
            Case Keys.Z
                If mbShift Then
                    mbZ = True
                End If
            Case Keys.P
                If mbZ Then
                    mbP = True
                End If
        End Select
        If mbCTRL And mbShift And mbI And mbD Then
            mbCTRL = False
            mbALT = False
            mbShift = False
            mbI = False
            mbD = False
            CustomerID_Click()
        End If
        ' Ctrl, Shift, Z and P in order only clears the flags; no other action follows.
        If mbCTRL And mbShift And mbZ And mbP Then
            mbCTRL = False
            mbALT = False
            mbShift = False
            mbZ = False
            mbP = False
        End If
    End Sub

    Private Sub frmMain_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' Releasing any tracked key clears its own flag, so a combination has to be held down
        ' together to complete.
        Select Case e.KeyCode
            Case Keys.ControlKey
                mbCTRL = False
            Case Keys.Oemtilde
                mbALT = False
            Case Keys.ShiftKey
                mbShift = False
            Case Keys.I
                mbI = False
            Case Keys.D
                mbD = False
            Case Keys.Z
                mbZ = False
            Case Keys.P
                mbP = False
        End Select
    End Sub

    Private Sub CustomerID_Click()
        Dim newCustomerID As String = ""
        ' The current CustomerID is offered as the default. InputBox returns an empty string on
        ' Cancel, so an empty result keeps the existing value.
        newCustomerID = InputBox("Enter your customer ID as directed and provided by Telmevia Software.", "Customer ID", CustomerID)
        If newCustomerID <> "" Then
            CustomerID = newCustomerID
        End If
    End Sub


    Private Sub tsbCreateValidation_DropDownOpening(sender As Object, e As EventArgs) Handles tsbCreateValidation.DropDownOpening
        Try
            Dim errStr As String = ""
            Dim sql As String = ""
            ' Clearing the cached table first means the following check always passes, so the bank
            ' list is reloaded each time the drop-down opens.
            mDTValidationTypes = Nothing
            If mDTValidationTypes Is Nothing Then
                sql = "EXEC LoadBanks"
                If Not Globals.DT.SelectFillTable(sql, mDTValidationTypes, errStr, "") Then
                    MsgBox(errStr, vbExclamation, gBrandName)
                    Exit Sub
                End If

                ' When the management company uses Paylease, a row with BankID -1 is added;
                ' ValidationMenuItemClick treats -1 as the Paylease path instead of a real bank.
                If gMgmtCO.UsePaylease Then
                    Dim PaylDR As DataRow = mDTValidationTypes.NewRow
                    PaylDR("BankID") = -1
                    PaylDR("Name") = "Paylease"
                    PaylDR("Branch") = ""
                    mDTValidationTypes.Rows.Add(PaylDR)
                End If


                Dim oldItems As New List(Of DevExpress.XtraBars.BarItem)
                ' Only items whose Tag is a DataRow were created by this method. They are unhooked
                ' and removed from BarManager1 so old bank buttons do not pile up across openings.
                For Each lnk As DevExpress.XtraBars.BarItemLink In tsbCreateValidation.ItemLinks
                    If TypeOf lnk.Item.Tag Is DataRow Then oldItems.Add(lnk.Item)
                Next
                tsbCreateValidation.ItemLinks.Clear()
                For Each oldItem As DevExpress.XtraBars.BarItem In oldItems
                    RemoveHandler oldItem.ItemClick, AddressOf ValidationMenuItemClick
                    BarManager1.Items.Remove(oldItem)
                Next
                tsbCreateValidation.DropDownItems.Clear()
                ' Items are sorted by Name, then Branch, and the caption adds the branch in
                ' parentheses only when it is not empty, e.g. Name "City Bank" with Branch "North"
                ' gives "City Bank (North)".
                For Each dr As DataRow In mDTValidationTypes.Select("", "Name, Branch")
                    Dim b1 As New DevExpress.XtraBars.BarButtonItem(BarManager1, xNullFunctions.sNull(dr.Item("Name"), 0, True) & IIf(xNullFunctions.sNull(dr.Item("Branch"), 0, True) = "", "", " (" & xNullFunctions.sNull(dr.Item("Branch"), 0, True) & ")"))
                    ' Storing the bank row in Tag lets ValidationMenuItemClick rebuild the Bank
                    ' from the clicked item.
                    b1.Tag = dr
                    AddHandler b1.ItemClick, AddressOf ValidationMenuItemClick
                    Me.tsbCreateValidation.ItemLinks.Add(b1)
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, gBrandName)
        End Try
    End Sub

    Private Sub ValidationMenuItemClick(ByVal sender2 As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "AR.Create Validation File", New Object() {sender2, e}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew
        Try
            Dim sql As String = ""
            ' Clicks without a sender or without a bank row in Tag are ignored; only the timing
            ' log is written.
            If sender2 IsNot Nothing AndAlso e.Item.Tag IsNot Nothing Then
                If xNullFunctions.iNull(DirectCast(e.Item.Tag, DataRow).Item("BankID"), 0, True) = -1 Then
                    'For Paylease
                    'Create a fake bank to handle all this
                    mValidationBank = New Bank(DirectCast(e.Item.Tag, DataRow))
                    mValidationBank.LockboxType = LockboxOutputTypes.Paylease
                    Dim VF As New LockboxValidation
                    Dim errStr As String = ""
                    Dim ds As New DataSet
                    sql = "EXEC GetClientIDsPerBank " & xNullFunctions.iNull(mValidationBank.BankID, 0, True)
                    If Not Globals.DT.SelectFillDataset(sql, "Clients", ds, errStr) Then
                        MsgBox(errStr, vbInformation, gBrandName)
                        Exit Sub
                    End If
                    Dim fC As New frmClientSelect(ds, "", Nothing)

                    ' The Paylease path loads posting codes with the unfiltered procedure, since
                    ' BankID -1 matches no bank; real banks use the per-bank procedure below.
                    sql = "EXEC [GetValidationPostingCodes]"
                    If Not Globals.DT.SelectFillDataset(sql, "PC", ds, errStr) Then
                        MsgBox(errStr, vbInformation, gBrandName)
                        Exit Sub
                    End If

                    If fC.ShowDialog = Windows.Forms.DialogResult.OK Then
                        mValidationar = fC.SelectedClientObjects
                        ' The last argument is True only for the Paylease pseudo-bank (BankID -1).
                        Dim fV As New frmValidationOptions(mValidationBank.RemoveTAcctExtensionFromCoupons, mValidationBank.LockboxType, mValidationBank.CustomFileID, IIf(mValidationBank.BankID = -1, True, False))
                        If fV.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                            Exit Try
                        Else
                            mValidationbHideTAcctExtension = fV.HideTAcct
                            mValidationbIncludeCurrent = fV.IncludeCurrent
                            mValidationbIncludePrior = fV.IncludePrior
                            ' Account2 is never offered in the options form; both paths always set
                            ' it to False.
                            mValidationbIncludeAccount2 = False
                            mValidationOutputType = fV.OutputType
                            mValidationbRunApplications = fV.RunApplications
                            mValidationIncludeBothOwners = fV.IncludeBothOwners
                            mValidationInclude9Digit = fV.IncludeNineDigit
                            mValidationInclude10Digit = fV.IncludeTenDigit

                            Dim sfd As New SaveFileDialog
                            sfd.Filter = "Text File (*.txt)|*.txt"
                            sfd.DefaultExt = ".txt"
                            sfd.FileName = "LockboxVerification"
                            ' The Paylease path always saves as a .txt file, whatever output type
                            ' was picked.
                            If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                                mValidationfp = sfd.FileName
                            Else
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If
                        End If
                    Else
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    bwValidation = New System.ComponentModel.BackgroundWorker
                    ' RunWorkerAsync gets no argument, so the user's choices reach the background
                    ' work only through the mValidation* fields set above. The modal status form
                    ' then blocks this form while the file is generated.
                    bwValidation.RunWorkerAsync()
                    fStatus = New frmStatus("Generating Validation File", True, False, False)
                    fStatus.ShowDialog()
                Else
                    mValidationBank = New Bank(DirectCast(e.Item.Tag, DataRow))
                    Dim VF As New LockboxValidation
                    Dim errStr As String = ""
                    Dim ds As New DataSet
                    ' Fills "Clients" first; "PC" is added to the same dataset, so frmClientSelect
                    ' receives both tables.
                    sql = "EXEC GetClientIDsPerBank " & xNullFunctions.iNull(mValidationBank.BankID, 0, True)
                    If Not Globals.DT.SelectFillDataset(sql, "Clients", ds, errStr) Then
                        MsgBox(errStr, vbInformation, gBrandName)
                        Exit Sub
                    End If

                    Dim Params = {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mValidationBank.BankID, "@BankID", ParameterDirection.Input, 0)}
                    If Not Globals.DT.ExecuteSPFill("[GetValidationPostingCodesByBank]", Params, "PC", ds, errStr) Then
                        MsgBox(errStr, vbInformation, gBrandName)
                        Exit Sub
                    End If

                    Dim fC As New frmClientSelect(ds, "", Nothing)
                    If fC.ShowDialog = Windows.Forms.DialogResult.OK Then
                        mValidationar = fC.SelectedClientObjects

                        Dim fV As New frmValidationOptions(mValidationBank.RemoveTAcctExtensionFromCoupons, mValidationBank.LockboxType, mValidationBank.CustomFileID, IIf(mValidationBank.BankID = -1, True, False))
                        If fV.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                            Exit Try
                        Else
                            mValidationbHideTAcctExtension = fV.HideTAcct
                            mValidationbIncludeCurrent = fV.IncludeCurrent
                            mValidationbIncludePrior = fV.IncludePrior
                            mValidationbIncludeAccount2 = False
                            mValidationOutputType = fV.OutputType
                            mValidationbRunApplications = fV.RunApplications
                            mValidationInclude10Digit = fV.IncludeTenDigit
                            mValidationInclude9Digit = fV.IncludeNineDigit
                            mValidationIncludeBothOwners = fV.IncludeBothOwners

                            Dim sfd As New SaveFileDialog
                            ' PrintDesk writes CSV and CaliberXMLBeta writes XML. Every other
                            ' output type defaults to .txt.
                            If mValidationOutputType = LockboxOutputTypes.PrintDesk Then
                                sfd.Filter = "CSV File (*.csv)|*.csv"
                                sfd.DefaultExt = ".csv"
                            ElseIf mValidationOutputType = LockboxOutputTypes.CaliberXMLBeta Then
                                sfd.Filter = "XML Document (*.xml)|*.xml"
                                sfd.DefaultExt = ".xml"
                            Else
                                sfd.Filter = "Text File (*.txt)|*.txt"
                                sfd.DefaultExt = ".txt"
                            End If

                            ' The TrackIT FlexForm file name uses the bank's management company
                            ' ID, cut or padded to exactly four characters.
                            If mValidationOutputType = LockboxOutputTypes.TrackITFlexForm Then
                                Dim mgmtCOID As String = ""
                                sql = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(mValidationBank.BankID, 1, True)
                                If Not Globals.DT.SelectScalarString(sql, mgmtCOID, errStr) Then
                                    ' If the ID cannot be read, the handler ends with no message
                                    ' and no file.
                                    Exit Try
                                End If

                                ' Keeps the last four characters, then pads with leading zeros:
                                ' "123456" becomes "3456", and "12" becomes "0012", giving
                                ' "Addr0012".
                                If mgmtCOID.Length > 4 Then
                                    mgmtCOID = Microsoft.VisualBasic.Right(mgmtCOID, 4)
                                End If
                                Do While mgmtCOID.Length < 4
                                    mgmtCOID = "0" & mgmtCOID
                                Loop
                                sfd.FileName = "Addr" & mgmtCOID
                            Else
                                sfd.FileName = "LockboxVerification"
                            End If
                            ' For custom files, the filter, default extension and file name come
                            ' from the stored custom output definition and replace the defaults
                            ' set above.
                            If mValidationOutputType = LockboxOutputTypes.CustomFile Then
                                Dim cID = fV.CustomFileID
                                Dim param2 = {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, cID, "@CustomFileID", ParameterDirection.Input, 0)}
                                Dim ds2 As New DataSet
                                If Not Globals.DT.ExecuteSPFill("[LoadCustomOutputWithID]", param2, "Outputs", ds2, errStr) Then
                                    MsgBox(errStr, vbInformation, gBrandName)
                                    Exit Sub
                                End If
                                Dim cf As CustomFile = Nothing
                                ' Each returned row builds a new CustomFile, so with several rows
                                ' the last one wins. If any row fails to load its columns, the
                                ' error is shown and the handler ends without a file.
                                For Each dr As DataRow In ds2.Tables("Outputs").Rows
                                    Dim cdp = New CaliberDataProperties(DT.ConnectionString, DT.URL, DT.ConnectionType)
                                    cf = New UtilityClasses.CustomFile(dr, gUsr.RefID, cdp)
                                    Dim loadErr As String = ""
                                    If Not cf.loadColumns(loadErr) Then
                                        MsgBox(loadErr, vbInformation, gBrandName)
                                        Exit Try
                                    End If
                                Next

                                ' With no matching rows, cf stays Nothing and the dialog keeps the
                                ' default filter and name.
                                If cf IsNot Nothing Then
                                    mValidationCustomFile = cf
                                    sfd.Filter = cf.ExtensionFilter
                                    sfd.DefaultExt = cf.DefaultExt
                                    Dim fn As New FileNameFormatter(cf.FileName)
                                    ' FileNameFormatter turns the definition's file name pattern
                                    ' into the suggested name.
                                    sfd.FileName = fn.FormattedOutput
                                End If
                            End If
                            If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                                mValidationfp = sfd.FileName
                            Else
                                ' Cancelling the save dialog ends without starting the worker;
                                ' Finally still logs the timing.
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If
                        End If


                        bwValidation = New System.ComponentModel.BackgroundWorker
                        bwValidation.RunWorkerAsync()
                        fStatus = New frmStatus("Generating Validation File", True, False, False)
                        fStatus.ShowDialog()
                    End If
                End If
            End If
        Catch ex As Exception
            ' Unexpected errors are logged and rethrown; the message boxes above only cover
            ' failures reported through errStr.
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Create Validation File")
        End Try
    End Sub

    Private Sub DepositSlipLayoutsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles _
        DepositSlipLayoutsToolStripMenuItem.ItemClick
        Dim df As New frmDepositSlipLayouts
        df.ShowDialog()
    End Sub

    Private Sub mniAccountingSetupToolStripMenuItem_Opening( _
            sender As Object, e As System.ComponentModel.CancelEventArgs) _
        Handles AccountingMenuPopup.BeforePopup
        Me.DepositSettingsToolStripMenuItem.Visible = False
        Me.DepositSettingsToolStripMenuItem.Visible = True
    End Sub

    Private Sub RunACHListingToolStripMenuItem_Click(sender As Object, e As EventArgs)
    End Sub
    Private Sub ViewPastLockboxReportsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewPastLockboxReportsToolStripMenuItem.ItemClick
        Dim f As New frmLockboxReports
        f.ShowDialog()
    End Sub

End Class
End Namespace
