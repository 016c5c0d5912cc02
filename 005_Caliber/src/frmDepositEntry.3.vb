' Drives the entry area of the deposit entry form: resetting it, and filling it in when an owner
' contact is picked. When either filter control clears its filters, the area is reset unless an
' edit is in progress. When a contact is picked, its row becomes SelectedOwner, the selection
' label is built, and the per-client transaction account, posting code and cost center lists are
' reloaded only when the client differs from prevClientID. Otherwise the defaults are re-picked
' from the items already loaded. Every method wraps its body in the same MethodTimeLogger Enter,
' Fault and Log calls with a Stopwatch, and rethrows any exception after logging it.
Imports System.Reflection
Imports AlmeVo
Imports CaliberData

Partial Public Class frmDepositEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "ControlArea"

    ''' <summary>
    ''' Only the Text of each combo is blanked, and the loaded Items are not removed, so the same
    ''' client's lists stay available for the next entry.
    ''' </summary>
    Private Sub ClearEntryArea()
        ' GetMethod matches by name and by an empty parameter-type array, so this string must be
        ' kept in step with the method's name and signature or the lookup finds no method.
        LoggingService.MethodTimeLogger.Enter(GetType(frmDepositEntry).GetMethod("ClearEntryArea", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Accounting.Deposit Entry", False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            lblSelection.Text = "[make selection above]"
            cboTransactionAccount.Text = ""
            cboPostingCode.Text = ""
            cboCostCenter.Text = ""
            cboDebitGLAccount.Text = ""
            txtAmount.Text = ""
            txtDescription.Text = ""
            txtRefNumber.Text = ""
            dpPostingDate.Value = Today
            ' Update forces the picker to repaint at once with today's date.
            dpPostingDate.Update()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDepositEntry).GetMethod("ClearEntryArea", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            ' The fault is logged and the exception rethrown unchanged. The Finally block still
            ' records the elapsed time.
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDepositEntry).GetMethod("ClearEntryArea", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), methodTimer.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Both filter controls share this handler. While bIsEditing is set, the entry area is left
    ''' alone so a record being edited is not wiped.
    ''' </summary>
    Private Sub uSO_ClearedFilters() Handles uSGL.ClearedFilters, uSO.ClearedFilters
        LoggingService.MethodTimeLogger.Enter(GetType(frmDepositEntry).GetMethod("uSO_ClearedFilters", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Accounting.Deposit Entry", False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            If Not bIsEditing Then ClearEntryArea()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDepositEntry).GetMethod("uSO_ClearedFilters", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDepositEntry).GetMethod("uSO_ClearedFilters", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), methodTimer.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub
    Private Sub uSO_ContactSelected(ByVal dgr As DataRow) Handles uSO.ContactSelected
        LoggingService.MethodTimeLogger.Enter(GetType(frmDepositEntry).GetMethod("uSO_ContactSelected", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(DataRow)}, Nothing), "Accounting.Deposit Entry", New Object() {dgr}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Dim iID As Integer = 0
            Dim item As Common_Objects.TransactionAccount
            Dim PC As PostingCode

            ' Picking a contact always starts a new entry, even if another was being worked on.
            curEntryMode = EntryModes.New

            SelectedOwner = dgr
            ' Example: DisplayName "Smith", UnitAddress1 "12 Oak St" and UnitNumber "4" give
            ' "Smith, 12 Oak St, 4". When UnitNumber comes back empty, the second comma is
            ' dropped, giving "Smith, 12 Oak St".
            lblSelection.Text = xNullFunctions.sNull(SelectedOwner("DisplayName"), 0, True) & ", " & xNullFunctions.sNull(SelectedOwner("UnitAddress1"), 0, True) & IIf(xNullFunctions.sNull(SelectedOwner("UnitNumber"), 0, True) <> "", ", ", "") & xNullFunctions.sNull(SelectedOwner("UnitNumber"), 0, True)

            iID = xNullFunctions.iNull(SelectedOwner("ClientID"), 0, True)
            ' prevClientID caches the last client loaded, so the three database lookups run only
            ' when the client changes. The debit account list is not reloaded on this path.
            If iID <> prevClientID Then
                prevClientID = iID
                LoadTransactionAccounts(iID)
                LoadPostingCodes(iID)
                LoadCostCenters(iID)
            Else
                ' Same-client path: the first default transaction account found is selected. If
                ' none is flagged default, the current selection is left as it is.
                For Each item In cboTransactionAccount.Items
                    If item.IsDefault Then
                        cboTransactionAccount.SelectedItem = item
                        cboTransactionAccount.Text = item.TAcctName
                        Exit For
                    End If
                Next

                ' The match on "payment" is case-insensitive and mirrors the first-match rule
                ' LoadPostingCodes uses, so the same code is picked whichever path runs.
                For Each PC In cboPostingCode.Items
                    If PC.PostingCode.ToLower().Contains("payment") Then
                        cboPostingCode.SelectedItem = PC
                        cboPostingCode.Text = PC.PostingCode
                        Exit For
                    End If
                Next

                ' Index 0 may be the blank placeholder that LoadCostCenters adds, not a real cost
                ' center.
                If cboCostCenter.Items.Count > 0 Then
                    cboCostCenter.SelectedIndex = 0
                    cboCostCenter.Text = CType(cboCostCenter.Items.Item(0), Common_Objects.ListItem).Text
                Else
                    cboCostCenter.SelectedIndex = -1
                    cboCostCenter.Text = ""
                End If
            End If

            ConfigureDataEntryArea()
            txtRefNumber.Text = ""
            txtAmount.Text = ""
            ' And is not short-circuiting, but both operands are safe to evaluate. The description
            ' is prefilled only when the setting is on and a posting code is selected.
            If mDESettings.UsePCDescription And Not cboPostingCode.SelectedItem Is Nothing Then
                txtDescription.Text = CType(cboPostingCode.SelectedItem, PostingCode).LineItemDescription
            Else
                txtDescription.Text = ""
            End If
            chkAddToDepositSlip.Checked = mDESettings.AddToDepositSlip
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDepositEntry).GetMethod("uSO_ContactSelected", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(DataRow)}, Nothing), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDepositEntry).GetMethod("uSO_ContactSelected", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(DataRow)}, Nothing), methodTimer.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the transaction account combo for one client. Rows flagged LinkIsDeleted are
    ''' skipped, and the account flagged default is selected.
    ''' </summary>
    Private Sub LoadTransactionAccounts(ClientID As Integer)
        LoggingService.MethodTimeLogger.Enter(GetType(frmDepositEntry).GetMethod("LoadTransactionAccounts", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), "Accounting.Deposit Entry", New Object() {ClientID}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Me.cboTransactionAccount.Items.Clear()

            Dim dsTA As New DataSet
            Dim sTmp As String = ""
            Dim TA As Common_Objects.TransactionAccount = Nothing
            Dim sSQL As String = ""
            Dim bAdd As Boolean

            sSQL = "EXEC LoadClientTransactionAccounts " & xNullFunctions.iNull(ClientID, 1, True)

            ' When SelectFill returns False, the combo stays empty after the Clear above and no
            ' selection is made.
            If Globals.DT.SelectFill(sSQL, "TAccts", dsTA, sTmp) Then
                For Each drTA As DataRow In dsTA.Tables("TAccts").Rows
                    bAdd = True
                    ' The column check lets the procedure return results without a LinkIsDeleted
                    ' column. In that case every row is added.
                    If drTA.Table.Columns.Contains("LinkIsDeleted") Then
                        If xNullFunctions.bNull(drTA("LinkIsDeleted"), 0, True) Then
                            bAdd = False
                        End If
                    End If
                    If bAdd Then
                        Dim cTA As New Common_Objects.TransactionAccount(drTA)
                        Me.cboTransactionAccount.Items.Add(cTA)
                        ' TA is overwritten on each default row, so if several are flagged, the
                        ' last one wins. The same-client path in uSO_ContactSelected picks the
                        ' first instead.
                        If cTA.IsDefault Then
                            TA = cTA
                        End If
                    End If
                Next

                ' If no default row was added, TA is Nothing and the combo ends with no selection.
                cboTransactionAccount.SelectedItem = TA
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDepositEntry).GetMethod("LoadTransactionAccounts", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDepositEntry).GetMethod("LoadTransactionAccounts", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), methodTimer.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the posting code combo with only Payments-type codes. It preselects the first code
    ''' whose name contains "payment" and records whether exactly one payment code exists.
    ''' </summary>
    Private Sub LoadPostingCodes(ClientID As Integer)
        LoggingService.MethodTimeLogger.Enter(GetType(frmDepositEntry).GetMethod("LoadPostingCodes", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), "Accounting.Deposit Entry", New Object() {ClientID}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Dim dtPC As New DataSet
            Dim sTmp As String = ""
            Dim sSQL As String = ""
            Dim PC As PostingCode = Nothing

            cboPostingCode.Items.Clear()
            bOnePaymentPC = False
            sSQL = "EXEC LoadPostingCodes " & xNullFunctions.iNull(ClientID, 1, True)
            If Globals.DT.SelectFill(sSQL, "PC", dtPC, sTmp) Then
                For Each drPC As DataRow In dtPC.Tables("PC").Rows
                    Dim pcMatch As New PostingCode(drPC)
                    If pcMatch.Type = AlmeVo.Enums.PostingCodeTypes.Payments Then
                        Me.cboPostingCode.Items.Add(pcMatch)
                        ' bOnePaymentPC ends True only when exactly one code was added. For
                        ' example, the first add gives count 1 (True), and a second add gives
                        ' count 2 (False), which stays False. With no payment codes, it keeps the
                        ' False set above.
                        If Me.cboPostingCode.Items.Count = 1 Then
                            bOnePaymentPC = True
                        Else
                            bOnePaymentPC = False
                        End If
                        ' Only the first matching code is kept, because PC is no longer Nothing
                        ' afterwards.
                        If PC Is Nothing And pcMatch.PostingCode.ToLower.Contains("payment") Then
                            PC = pcMatch
                        End If
                    End If
                Next
                ' If no name contains "payment", nothing is selected, even when bOnePaymentPC is
                ' True.
                cboPostingCode.SelectedItem = PC
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDepositEntry).GetMethod("LoadPostingCodes", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDepositEntry).GetMethod("LoadPostingCodes", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), methodTimer.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the cost center combo. Each item shows the cost center number and name, and carries
    ''' CostCenterID as its value.
    ''' </summary>
    Private Sub LoadCostCenters(ClientID As Integer)
        LoggingService.MethodTimeLogger.Enter(GetType(frmDepositEntry).GetMethod("LoadCostCenters", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), "Accounting.Deposit Entry", New Object() {ClientID}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Dim dsCC As New DataSet
            Dim sError As String = ""
            Dim sSQL As String = ""

            Me.cboCostCenter.Items.Clear()
            sSQL = "EXEC LoadCostCenters " & xNullFunctions.iNull(ClientID, 1, True)

            If Globals.DT.SelectFill(sSQL, "CC", dsCC, sError) Then

                ' The blank placeholder (text "", value 0) lets the user leave the cost center
                ' empty. It is added only when the client has cost centers and ForceCostCenters is
                ' off for that client. When forced, the first real cost center becomes the default
                ' at the end.
                If dsCC.Tables("CC").Rows.Count > 0 And Not SharedObjects.Globals.CCSettings.ForceCostCenters(ClientID) Then
                    Me.cboCostCenter.Items.Add(New Common_Objects.ListItem("", 0))
                End If

                Dim idTest As Integer
                Dim sTest As String
                Dim iNumber As Integer
                Dim sItem As String
                Dim lItem As Common_Objects.ListItem

                For Each dr As DataRow In dsCC.Tables("CC").Rows
                    idTest = xNullFunctions.iNull(dr("CostCenterID"), 0, True)
                    sTest = xNullFunctions.sNull(dr("CostCenterName"), 0, True)
                    iNumber = xNullFunctions.iNull(dr("CostCenterNumber"), 0, True)
                    ' Example: number 105 with name "Maintenance" gives "105 - Maintenance". A
                    ' number of 0 or below shows just "Maintenance".
                    sItem = IIf(iNumber > 0, iNumber.ToString & " - ", "") & sTest
                    lItem = New Common_Objects.ListItem(sItem, idTest)

                    Me.cboCostCenter.Items.Add(lItem)
                Next

                ' Index 0 is the placeholder when one was added, otherwise the first cost center.
                ' When the client has no rows, nothing is selected.
                If Me.cboCostCenter.Items.Count > 0 Then
                    Me.cboCostCenter.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDepositEntry).GetMethod("LoadCostCenters", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDepositEntry).GetMethod("LoadCostCenters", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), methodTimer.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the debit GL account combo from the client's bank accounts. It preselects the
    ''' account whose AccountID equals that row's LastPaymentGLAccountID.
    ''' </summary>
    Private Sub LoadDebitAccounts(ClientID As Integer)
        LoggingService.MethodTimeLogger.Enter(GetType(frmDepositEntry).GetMethod("LoadDebitAccounts", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), "Accounting.Deposit Entry", New Object() {ClientID}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Dim dsCOA As New DataSet
            Dim sError As String = ""
            Dim lCheckingDefault As Common_Objects.ListItem = Nothing
            Dim sSQL As String = ""

            cboDebitGLAccount.Items.Clear()
            sSQL = "EXEC LoadBankGLAccounts " & xNullFunctions.iNull(ClientID, 1, True)

            If Globals.DT.SelectFill(sSQL, "COA", dsCOA, sError) Then
                Dim lBankItem As Common_Objects.ListItem

                For Each drCOA As DataRow In dsCOA.Tables("COA").Rows
                    lBankItem = New Common_Objects.ListItem(xNullFunctions.sNull(drCOA("AccountDisplayName"), 0, True), xNullFunctions.iNull(drCOA("AccountID"), 0, True))
                    ' The comparison is made row by row. If more than one row matches, the last
                    ' match becomes the default.
                    If xNullFunctions.iNull(drCOA("AccountID"), 0, True) = xNullFunctions.iNull(drCOA("LastPaymentGLAccountID"), 0, True) Then
                        lCheckingDefault = lBankItem
                    End If
                    cboDebitGLAccount.Items.Add(lBankItem)
                Next
            End If

            ' When no row matched, this method makes no selection.
            If Not lCheckingDefault Is Nothing Then cboDebitGLAccount.SelectedItem = lCheckingDefault
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDepositEntry).GetMethod("LoadDebitAccounts", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDepositEntry).GetMethod("LoadDebitAccounts", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), methodTimer.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub


#End Region

End Class
