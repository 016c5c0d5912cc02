' Builds zero-amount ACH prenote files for the bank held in mCurBank: one routine for the US NACHA
' layout and one for the Canadian layout. Each loads the bank's clients and unit payment plans
' into one DataSet through stored procedures, fills a header record with origin and destination,
' and groups unit rows into batch records with one zero-amount entry per unit. Unless
' chkUnbalanced is checked, it adds one offsetting entry per batch, then asks for a save path and
' hands the record tree to the generator. Both routines read the same form state: mCurBank,
' chkUnbalanced and gMgmtCO.
Imports Caliber.UserManagement
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports System.Data.SqlClient
Imports AlmeVo
Imports BelteLin
Imports Common_Objects


Partial Public Class frmBankManagement
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Forms variables"

#End Region


    ''' <summary>
    ''' Builds the US prenote. Any failed required query shows the error and stops, so no partial
    ''' file is written. If no client had ACHCount above zero, the user is told and nothing is
    ''' saved.
    ''' </summary>
    Private Sub BuildPreNoteUS()
        ' The same checkbox value goes to the generator and also decides, further down, whether
        ' offsetting entries are added to each batch.
        Dim lACHFile As New ACHFileGeneration(chkUnbalanced.Checked)
        ' Every batch gets tomorrow as both its effective entry date and its settlement date.
        Dim lTransactionDate As Date = Date.Today.AddDays(1)
        Dim lsql As String = ""
        Dim lerror As String = ""
        Dim ldata As New DataSet
        Dim lLastGroup As Integer
        ' The sequence number runs across the whole file and is not reset per batch. With balanced
        ' batches of 3 and 2 units, the unit entries get 1 to 5, then the offsets get 6 and 7,
        ' because offsets are added in a second pass.
        Dim lCurIndividual As Integer = 1
        lsql = "EXEC GetACHClientsPerBank " & xNullFunctions.iNull(mCurBank.BankID, 1, True)
        If Not DT.SelectFill(lsql, "Clients", ldata, lerror) Then
            MsgBox(lerror, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        ' Payment plans for the whole bank are loaded once and filtered per client in the loop
        ' below, rather than queried for each client.
        lsql = "EXEC GetACHUnitPaymentPlansByBank " & xNullFunctions.iNull(mCurBank.BankID, 1, True)
        If Not DT.SelectFill(lsql, "PPUnits", ldata, lerror) Then
            MsgBox(lerror, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If


        lLastGroup = 0
        Dim lCurGroup As ACHClasses.Record5 = Nothing
        Dim LClientList As New ArrayList
        Dim lACHExists As Boolean = False
        Dim lR1 As New ACHClasses.Record1

        ' The immediate origin defaults to the bank routing number. When ACHCompanyIDType is 3,
        ' the code takes the first client row with a non-blank EIN, strips its dashes and prefixes
        ' "3", so "12-3456789" becomes "3123456789". Later clients' EINs are ignored.
        Dim lImmediateOriginStr As String = mCurBank.CheckRoutingNumber
        If mCurBank.ACHCompanyIDType = 3 Then
            For Each r As DataRow In ldata.Tables("Clients").Rows
                If xNullFunctions.sNull(r("EIN"), 0, True) <> "" Then
                    lImmediateOriginStr = xNullFunctions.sNull(r("EIN"), 0, True)
                    lImmediateOriginStr = "3" & lImmediateOriginStr.Replace("-", "")
                    Exit For
                End If
            Next
        End If

        ' The alternate destination routing number wins whenever it is non-empty; otherwise the
        ' bank's own check routing number is used.
        lR1.R1ImmediateDestinationField1 = IIf(mCurBank.AlternateDestinationRoutingNumber = "", mCurBank.CheckRoutingNumber, mCurBank.AlternateDestinationRoutingNumber)
        lR1.R1ImmediateDestionationNameField1 = mCurBank.Name
        lR1.R1ImmediateOriginField1 = lImmediateOriginStr
        lR1.R1ImmediateOriginNameField1 = gMgmtCO.Name

        ' Overrides are applied after the defaults so they replace them. If this query fails, the
        ' defaults stay and no error is shown. If several rows share a setting type, the last row
        ' read wins.
        lsql = "EXEC [LoadNonStandardACHSettings] " & xNullFunctions.iNull(mCurBank.BankID, 1, True)
        If DT.SelectFill(lsql, "NSSET", ldata, lerror) Then
            If ldata.Tables("NSSET").Rows.Count > 0 Then
                Dim lSettings As New NonStandardACHSettings()
                'hookup ACHOverrides
                For Each rw As DataRow In ldata.Tables("NSSET").Rows
                    Dim lACHSet As New NonStandardACHSetting(rw)
                    Select Case lACHSet.SettingType
                        Case NonStandardACHSettings.SettingType.R1ModifierOverride
                            lR1.FileModifier = lACHSet.OverrideValue
                        Case NonStandardACHSettings.SettingType.R1ImmediateDestinationOverride
                            lR1.R1ImmediateDestinationField1 = lACHSet.OverrideValue
                        Case NonStandardACHSettings.SettingType.R1ImmediateDestinationNameOverride
                            lR1.R1ImmediateDestionationNameField1 = lACHSet.OverrideValue
                        Case NonStandardACHSettings.SettingType.R1ImmediateOriginOverride
                            lR1.R1ImmediateOriginField1 = lACHSet.OverrideValue
                        Case NonStandardACHSettings.SettingType.R1ImmediateOriginNameOverride
                            lR1.R1ImmediateOriginNameField1 = lACHSet.OverrideValue
                        ' This setting type writes the header's ReferenceCode, not a batch field.
                        Case NonStandardACHSettings.SettingType.R5CompanyNameAsReference
                            lR1.ReferenceCode = lACHSet.OverrideValue
                    End Select
                Next
            End If
        End If

        ' The header is attached to the generator here, and batches are added to lR1.Record5s
        ' afterwards.
        lACHFile.ACHRecord1 = lR1


        For Each r As DataRow In ldata.Tables("Clients").Rows
            Dim lFromWeb As Boolean = r("FromWeb")
            ' Resetting the batch for each client row keeps a batch from carrying over into the
            ' next client's entries.
            lCurGroup = Nothing
            Dim lClientID As Integer = xNullFunctions.iNull(r("ClientID"), 0, True)
            ' The previous client's balance table is dropped so SelectFill creates "UnitBalances"
            ' afresh for this client.
            If ldata.Tables.Contains("UnitBalances") Then ldata.Tables.Remove("UnitBalances")
            ' Each ClientID and FromWeb pair is handled only once. If Clients lists the same pair
            ' again, that later row is skipped and only the first row's units are written.
            If Not LClientList.Contains(lClientID & "|" & lFromWeb) Then
                LClientList.Add(lClientID & "|" & lFromWeb)
                ' Only clients with ACHCount above zero produce batches and mark the file as
                ' having ACH data.
                If xNullFunctions.iNull(r("ACHCount"), 0, True) > 0 Then
                    lACHExists = True
                    ' The balance query is called with a fixed far-future cutoff date.
                    lsql = "EXEC GetACHOpenBalancesByClient " & xNullFunctions.iNull(lClientID, 1, True) & "," & xNullFunctions.dNull(New Date(2100, 1, 1), 1, True)
                    If Not DT.SelectFill(lsql, "UnitBalances", ldata, lerror) Then
                        MsgBox(lerror, MsgBoxStyle.Exclamation, gBrandName)
                        Exit Sub
                    End If
                    ' A new batch starts whenever a unit row's GroupID differs from the row before
                    ' it. Rows are taken in the order Select returns them, so GroupIDs 4, 4, 7
                    ' give one batch with two entries and one batch with one entry.
                    lLastGroup = 0
                    For Each y As DataRow In ldata.Tables("PPUnits").Select(String.Format("ClientID = {0} AND FromWeb = {1}", lClientID, r("FromWeb")))
                        If xNullFunctions.iNull(y("GroupID"), 0, True) <> lLastGroup Then
                            lLastGroup = xNullFunctions.iNull(y("GroupID"), 0, True)
                            ' A batch is added to the header only when the next one opens. The
                            ' last open batch is added after the loop.
                            If lCurGroup IsNot Nothing Then lR1.Record5s.Add(lCurGroup)
                            lCurGroup = New ACHClasses.Record5
                            ' RecordGroup 1 marks batches built from web-originated plans.
                            If lFromWeb Then lCurGroup.RecordGroup = 1
                            lCurGroup.R5CompanyDescriptionField = "HOA Dues"
                            ' The company ID is the bank's ACH company ID string with the client's
                            ' EIN appended as it is stored.
                            lCurGroup.R5CompanyIDField1 = mCurBank.ACHCompanyIDString & xNullFunctions.sNull(r("EIN"), 0, True)
                            lCurGroup.R5CompanyNameField = xNullFunctions.sNull(r("ClientName"), 0, True)
                            lCurGroup.R5EffectiveEntryDateField = lTransactionDate
                            lCurGroup.R5OrginatingDFIIDField = mCurBank.CheckRoutingNumber
                            lCurGroup.R5OriginatorStatusCodeField = "1"
                            lCurGroup.R5ServiceClassCodeField = "200"
                            lCurGroup.R5SettlementDateField = lTransactionDate
                            ' Web-originated plans use the WEB entry class; all other plans use
                            ' PPD.
                            lCurGroup.R5StandardEntryClassCodeField = IIf(lFromWeb, "WEB", "PPD")
                            lCurGroup.BankAccountNumber = xNullFunctions.sNull(r("BankAccountNumber"), 0, True)
                        End If
                        ' Each unit gets one zero-amount entry. Its account and routing numbers
                        ' are stored encoded and are decoded with DECRYPT64 before use.
                        Dim l6pre As New ACHClasses.Record6
                        l6pre.Amount = 0
                        l6pre.HomeownersBankAccountNumber = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(y("AccountNumber"), 0, True))
                        l6pre.HomeownersBankAccountRoutingNum = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(y("RoutingNumber"), 0, True))
                        l6pre.IndividualNameField = xNullFunctions.sNull(y("Name"), 0, True)
                        l6pre.IndividualIDField = xNullFunctions.sNull(y("UnitAccountNumber"), 0, True)
                        l6pre.SequenceNumber = lCurIndividual
                        ' The trace prefix is the first eight characters of the bank routing
                        ' number. Substring throws if that number is shorter than eight
                        ' characters.
                        l6pre.TraceNumberFieldLeft = mCurBank.CheckRoutingNumber.Substring(0, 8)
                        ' Checking accounts get code 28 and savings accounts get 38. Any other
                        ' account type leaves TransactionCodeField as Record6 initialises it.
                        If xNullFunctions.iNull(y("AccountType"), 0, True) = Enums.ACHAccountTypes.Checking Then
                            l6pre.TransactionCodeField = "28"
                        ElseIf xNullFunctions.iNull(y("AccountType"), 0, True) = Enums.ACHAccountTypes.Savings Then
                            l6pre.TransactionCodeField = "38"
                        End If
                        lCurIndividual += 1
                        lCurGroup.Record6s.Add(l6pre)
                    Next
                    ' Adds the client's final batch. It is skipped only when no batch was opened
                    ' for this client.
                    If lCurGroup IsNot Nothing Then lR1.Record5s.Add(lCurGroup)
                End If
            End If
        Next
        ' Second pass, run after every batch exists, so offset sequence numbers follow all the
        ' unit entries.
        For Each headrec As ACHClasses.Record5 In lR1.Record5s
            ' Counts the batch's entries. Only batches with at least one entry can get an offset.
            Dim lItem As Decimal = 0
            For Each dditem As ACHClasses.Record6 In headrec.Record6s
                lItem += 1
            Next
            If lItem > 0 Then
                ' In balanced mode, a zero-amount code 23 entry is added to each batch. It draws
                ' on the client's own bank account at the bank's routing number and carries the
                ' client's company name.
                If Not chkUnbalanced.Checked Then
                    Dim l6pre As New ACHClasses.Record6
                    l6pre.Amount = 0
                    l6pre.HomeownersBankAccountNumber = headrec.BankAccountNumber
                    l6pre.HomeownersBankAccountRoutingNum = mCurBank.CheckRoutingNumber
                    l6pre.IndividualNameField = headrec.R5CompanyNameField
                    l6pre.SequenceNumber = lCurIndividual
                    l6pre.TraceNumberFieldLeft = mCurBank.CheckRoutingNumber.Substring(0, 8)
                    l6pre.TransactionCodeField = "23"
                    lCurIndividual += 1
                    headrec.Record6s.Add(l6pre)
                End If
            End If
        Next
        ' This check comes after all the queries and building, so the work is done even when the
        ' result is discarded.
        If Not lACHExists Then
            MsgBox("There is no ACH data for this client, the resulting file would contain no meaningful information." & vbNewLine & "This operation will be aborted.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If
        Dim fName As String = ""
        Dim myDialog = New SaveFileDialog

        myDialog.Filter = "Text File (*.txt)|*.txt"
        myDialog.DefaultExt = ".txt"
        ' Year, month and day are joined without zero padding. Month 1 day 12 and month 11 day 2
        ' therefore give the same default name.
        myDialog.FileName = "NACHA" & Date.Today.Year & Date.Today.Month & Date.Today.Day
        If myDialog.ShowDialog() = DialogResult.OK Then
            fName = myDialog.FileName

            ' On success, Process.Start opens the saved file with whatever program is associated
            ' with its extension.
            If Not lACHFile.GenerateFile(fName, lerror) Then
                MsgBox(lerror, MsgBoxStyle.Exclamation, gBrandName)
            Else
                MsgBox("The NACHA pre note file has been successfully generated and saved at: " & vbNewLine & fName, MsgBoxStyle.Information, gBrandName)
                Process.Start(fName)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Builds the Canadian prenote with the same flow as BuildPreNoteUS, with three differences. It
    ''' uses the ACHClassesCAN record types and applies no non-standard override settings. Each unit
    ''' entry builds its 7 records from the bank, and the generator also receives mCurBank.
    ''' </summary>
    Private Sub BuildPreNoteCAN()
        ' The checkbox again controls both the generator and the offset pass further down.
        Dim lACHFile As New ACHFileGenerationCAN(chkUnbalanced.Checked)
        Dim lTransactionDate As Date = Date.Today.AddDays(1)
        Dim lsql As String = ""
        Dim lerror As String = ""
        Dim ldata As New DataSet
        Dim lLastGroup As Integer
        Dim lCurIndividual As Integer = 1
        lsql = "EXEC GetACHClientsPerBank " & xNullFunctions.iNull(mCurBank.BankID, 1, True)
        If Not DT.SelectFill(lsql, "Clients", ldata, lerror) Then
            MsgBox(lerror, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        lsql = "EXEC GetACHUnitPaymentPlansByBank " & xNullFunctions.iNull(mCurBank.BankID, 1, True)
        If Not DT.SelectFill(lsql, "PPUnits", ldata, lerror) Then
            MsgBox(lerror, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        lLastGroup = 0
        Dim lCurGroup As ACHClassesCAN.Record5 = Nothing
        Dim LClientList As New ArrayList
        Dim lACHExists As Boolean = False
        Dim lR1 As New ACHClassesCAN.Record1

        ' The origin is chosen the same way: for ID type 3, it is "3" plus the first non-blank EIN
        ' without dashes.
        Dim lImmediateOriginStr As String = mCurBank.CheckRoutingNumber
        If mCurBank.ACHCompanyIDType = 3 Then
            For Each r As DataRow In ldata.Tables("Clients").Rows
                If xNullFunctions.sNull(r("EIN"), 0, True) <> "" Then
                    lImmediateOriginStr = xNullFunctions.sNull(r("EIN"), 0, True)
                    lImmediateOriginStr = "3" & lImmediateOriginStr.Replace("-", "")
                    Exit For
                End If
            Next
        End If

        lR1.R1ImmediateDestinationField = IIf(mCurBank.AlternateDestinationRoutingNumber = "", mCurBank.CheckRoutingNumber, mCurBank.AlternateDestinationRoutingNumber)
        lR1.R1ImmediateDestionationNameField = mCurBank.Name
        lR1.R1ImmediateOriginField = lImmediateOriginStr
        lR1.R1ImmediateOriginNameField = gMgmtCO.Name

        ' The header is attached before batches are added, as in the US routine.
        lACHFile.ACHRecord1 = lR1

        For Each r As DataRow In ldata.Tables("Clients").Rows
            Dim lFromWeb As Boolean = r("FromWeb")
            lCurGroup = Nothing
            Dim lClientID As Integer = xNullFunctions.iNull(r("ClientID"), 0, True)
            If ldata.Tables.Contains("UnitBalances") Then ldata.Tables.Remove("UnitBalances")
            ' A repeated ClientID and FromWeb pair is skipped, so only the first matching client
            ' row produces batches.
            If Not LClientList.Contains(lClientID & "|" & lFromWeb) Then
                LClientList.Add(lClientID & "|" & lFromWeb)
                If xNullFunctions.iNull(r("ACHCount"), 0, True) > 0 Then
                    lACHExists = True
                    lsql = "EXEC GetACHOpenBalancesByClient " & xNullFunctions.iNull(lClientID, 1, True) & "," & xNullFunctions.dNull(New Date(2100, 1, 1), 1, True)
                    If Not DT.SelectFill(lsql, "UnitBalances", ldata, lerror) Then
                        MsgBox(lerror, MsgBoxStyle.Exclamation, gBrandName)
                        Exit Sub
                    End If
                    lLastGroup = 0
                    ' Batches split on each change of GroupID between consecutive rows, in the
                    ' order Select returns them.
                    For Each y As DataRow In ldata.Tables("PPUnits").Select(String.Format("ClientID = {0} AND FromWeb = {1}", lClientID, r("FromWeb")))
                        If xNullFunctions.iNull(y("GroupID"), 0, True) <> lLastGroup Then
                            lLastGroup = xNullFunctions.iNull(y("GroupID"), 0, True)
                            If lCurGroup IsNot Nothing Then lR1.Record5s.Add(lCurGroup)
                            lCurGroup = New ACHClassesCAN.Record5
                            If lFromWeb Then lCurGroup.RecordGroup = 1
                            lCurGroup.R5CompanyDescriptionField = "HOA Dues"
                            lCurGroup.R5CompanyIDField1 = mCurBank.ACHCompanyIDString & xNullFunctions.sNull(r("EIN"), 0, True)
                            lCurGroup.R5CompanyNameField = xNullFunctions.sNull(r("ClientName"), 0, True)
                            lCurGroup.R5EffectiveEntryDateField = lTransactionDate
                            lCurGroup.R5OrginatingDFIIDField = mCurBank.CheckRoutingNumber
                            lCurGroup.R5OriginatorStatusCodeField = "1"
                            lCurGroup.R5ServiceClassCodeField = "200"
                            lCurGroup.R5SettlementDateField = lTransactionDate
                            lCurGroup.R5StandardEntryClassCodeField = IIf(lFromWeb, "WEB", "PPD")
                            lCurGroup.BankAccountNumber = xNullFunctions.sNull(r("BankAccountNumber"), 0, True)
                        End If
                        Dim l6pre As New ACHClassesCAN.Record6
                        l6pre.Amount = 0
                        l6pre.HomeownersBankAccountNumber = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(y("AccountNumber"), 0, True))
                        l6pre.HomeownersBankAccountRoutingNum = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(y("RoutingNumber"), 0, True))
                        l6pre.IndividualNameField = xNullFunctions.sNull(y("Name"), 0, True)
                        l6pre.IndividualIDField = xNullFunctions.sNull(y("UnitAccountNumber"), 0, True)
                        l6pre.SequenceNumber = lCurIndividual
                        l6pre.TraceNumberFieldLeft = mCurBank.CheckRoutingNumber.Substring(0, 8)
                        If xNullFunctions.iNull(y("AccountType"), 0, True) = Enums.ACHAccountTypes.Checking Then
                            l6pre.TransactionCodeField = "28"
                        ElseIf xNullFunctions.iNull(y("AccountType"), 0, True) = Enums.ACHAccountTypes.Savings Then
                            l6pre.TransactionCodeField = "38"
                        End If
                        lCurIndividual += 1
                        ' Build7Records is called only for unit entries. The offsetting entries
                        ' added below never get 7 records.
                        l6pre.Build7Records(mCurBank)
                        lCurGroup.Record6s.Add(l6pre)
                    Next
                    ' Adds the client's last open batch to the header.
                    If lCurGroup IsNot Nothing Then lR1.Record5s.Add(lCurGroup)
                End If
            End If
        Next
        For Each headrec As ACHClassesCAN.Record5 In lR1.Record5s
            Dim lItem As Decimal = 0
            For Each dditem As ACHClassesCAN.Record6 In headrec.Record6s
                lItem += 1
            Next
            If lItem > 0 Then
                ' In balanced mode, each non-empty batch gets one zero-amount code 23 entry
                ' against the client's account. It is numbered after all the unit entries.
                If Not chkUnbalanced.Checked Then
                    Dim l6pre As New ACHClassesCAN.Record6
                    l6pre.Amount = 0
                    l6pre.HomeownersBankAccountNumber = headrec.BankAccountNumber
                    l6pre.HomeownersBankAccountRoutingNum = mCurBank.CheckRoutingNumber
                    l6pre.IndividualNameField = headrec.R5CompanyNameField
                    l6pre.SequenceNumber = lCurIndividual
                    l6pre.TraceNumberFieldLeft = mCurBank.CheckRoutingNumber.Substring(0, 8)
                    l6pre.TransactionCodeField = "23"
                    lCurIndividual += 1
                    headrec.Record6s.Add(l6pre)
                End If
            End If
        Next
        ' Aborts only when no client row had a positive ACHCount.
        If Not lACHExists Then
            MsgBox("There is no ACH data for this client, the resulting file would contain no meaningful information." & vbNewLine & "This operation will be aborted.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If
        Dim fName As String = ""
        Dim myDialog = New SaveFileDialog

        myDialog.Filter = "Text File (*.txt)|*.txt"
        myDialog.DefaultExt = ".txt"
        myDialog.FileName = "NACHA" & Date.Today.Year & Date.Today.Month & Date.Today.Day
        If myDialog.ShowDialog() = DialogResult.OK Then
            fName = myDialog.FileName

            ' Unlike the US generator, this one takes the bank object as well as the path.
            If Not lACHFile.GenerateFile(mCurBank, fName, lerror) Then
                MsgBox(lerror, MsgBoxStyle.Exclamation, gBrandName)
            Else
                MsgBox("The NACHA pre note file has been successfully generated and saved at: " & vbNewLine & fName, MsgBoxStyle.Information, gBrandName)
                Process.Start(fName)
            End If

        End If
    End Sub

End Class
