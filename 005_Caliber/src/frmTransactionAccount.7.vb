' Holds part of a form for one unit's transaction account. It creates a manual delinquency for the
' unit through a chain of dialogs: charges, then process, then stage options, then dates. It loads
' the process and the client's overrides from stored procedures into one DataSet, builds the
' first-stage fees, and hands the result to DelinquencyProcessing for posting. It saves and
' restores the form's view settings in a binary file under the user settings path. It also
' supports the view interface by totalling open amounts per posting code and by selecting a grid
' row by transaction ID.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports AP
Imports Telmevia.AP.BLL
Imports Common_Objects
Imports CaliberPrinting
Imports DataCore


Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm
    Implements ITransactionAccountView

    ''' <summary>
    ''' Runs the whole manual-delinquency workflow. Cancelling any dialog or hitting any load error
    ''' ends the method early. In those cases the account is not reloaded. Any unexpected exception
    ''' is shown in a message box and is not rethrown.
    ''' </summary>
    Private Sub AddNewDelinquency(ByVal iClientID As Integer, ByVal iUnitAccountID As Integer,
        ByVal UnitAccountNumber As String, ByVal uCurUnit As Common_Objects.Unit, ByVal uaCurUnitAccount As Common_Objects.UnitAccount)
        ' Set from the manual options dialog and passed to PostDelinquencies further down.
        Dim ManualOnly As Boolean
        Dim sqlStr As String = ""
        Dim UnitTAcctID As Integer = 0
        Try
            ' The form's current transaction account is passed in so the charge selector starts
            ' from it. The user's final choice comes back as SelectedTAcctID.
            UnitTAcctID = Me.mCurUnitTransactionAccount.TAcctID
            Dim ChargeSelector As New frmDelinquencyChargeSelector(UnitAccountNumber, iUnitAccountID, iClientID, UnitTAcctID)
            If ChargeSelector.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' Each entry is a DelinquencyChargeItem. These give the AR transactions, the
                ' charges total and the cost centers of the new delinquency.
                Dim ARTIDS As ArrayList = ChargeSelector.SelectedCharges
                Dim SelectedTAcctID As Integer = ChargeSelector.SelectedTAcctID
                Dim SelectedTAcctName As String = ChargeSelector.SelectedTAcctName

                Dim dpSelect As New frmDelinquencyProcessSelector(iClientID)
                Dim DelinquencyDate As Date
                If dpSelect.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim SelectedProcID As Integer = dpSelect.SelectedProcID
                    ' This date is used as the delinquency date on the unit record and on every
                    ' fee built below.
                    DelinquencyDate = dpSelect.DelinquencyDate
                    Dim ds As New DataSet
                    Dim sRes As String = ""


                    ' The "Process" table is the first of six tables gathered into ds.
                    ' ClientDelinquencyProcess reads them together.
                    If Not Globals.DT.SelectFill("EXEC [LoadDelinquencyProcess] " & xNullFunctions.iNull(SelectedProcID, 1, True), "Process", ds, sRes) Then
                        MsgBox("Error loading process: " & sRes, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    Dim dprocess As DelinquencyProcess = Nothing
                    ' Only the first returned row is used as the process definition.
                    For Each dr As DataRow In ds.Tables("Process").Rows
                        dprocess = New DelinquencyProcess(dr)
                        Exit For
                    Next
                    sqlStr = "EXEC [LoadClientDelinquencySettingsByClient] " & xNullFunctions.iNull(iClientID, 1, True)
                    Dim linkds As New DataSet
                    ' This procedure returns two result sets. They are renamed so the combined
                    ' DataSet can find them by name.
                    If Not Globals.DT.SelectFillDataset(sqlStr, "Links", linkds, sRes) Then
                        MsgBox(sRes, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    linkds.Tables(0).TableName = "DPLinks"
                    linkds.Tables(1).TableName = "DFTLinks"
                    ' Copy is required because a DataTable can belong to only one DataSet at a
                    ' time. The originals stay in linkds, which is then disposed.
                    ds.Tables.Add(linkds.Tables(0).Copy)
                    ds.Tables.Add(linkds.Tables(1).Copy)
                    linkds.Dispose()

                    sqlStr = "EXEC [LoadClientProcessOverride] " & xNullFunctions.iNull(iClientID, 1, True) & "," & xNullFunctions.iNull(SelectedProcID, 1, True)
                    If Not Globals.DT.SelectFill(sqlStr, "ClientProcessOverrides", ds, sRes) Then
                        MsgBox(sRes, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    sqlStr = "EXEC [LoadClientDelinquencyOverrides] " & xNullFunctions.iNull(iClientID, 1, True)
                    If Not Globals.DT.SelectFill(sqlStr, "ClientStageOverrides", ds, sRes) Then
                        MsgBox(sRes, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    sqlStr = "EXEC [LoadAllClientDelinquencyStageFeeOverrides] " & xNullFunctions.iNull(iClientID, 1, True)
                    If Not Globals.DT.SelectFill(sqlStr, "ClientStageFeeOverrides", ds, sRes) Then
                        MsgBox(sRes, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    ' cdp works from ds, which now holds Process, DPLinks, DFTLinks,
                    ' ClientProcessOverrides, ClientStageOverrides and ClientStageFeeOverrides.
                    ' The code below reads its fee overrides, cost center option and posting
                    ' codes.
                    Dim cdp As New ClientDelinquencyProcess(iClientID, dprocess, ds)
                    Dim pUnitDelinquency As Delinquency.DelinquencyUnit = Nothing
                    Dim UnitItems As New Delinquency.DelinquencyUnitItems(iClientID)
                    Dim pcurDelinqStage As Common_Objects.DelinquencyStage = Nothing
                    Dim OverrideStage As Common_Objects.DelinquencyStageOverride = Nothing
                    ' A new delinquency always starts at the process's first stage. If the process
                    ' has no stages, no unit delinquency or fees are built.
                    If dprocess.Stages.Count > 0 Then
                        pcurDelinqStage = dprocess.Stages(0)
                    End If
                    If pcurDelinqStage IsNot Nothing Then

                        ' Excluded fees are collected here and removed afterwards, because
                        ' removing items from a collection while For Each walks over it is not
                        ' allowed on standard .NET collections.
                        Dim RemoveDeliqFee As New ArrayList
                        For Each dFee As DelinquencyFee In pcurDelinqStage.DelinquencyFees

                            For Each FeeOverride As DelinquencyFeeOverride In cdp.FeeOverrides
                                ' A matching override either drops the fee, when Include is False,
                                ' or replaces both its flat amount and its percentage. The stage's
                                ' fee objects are changed in place.
                                If FeeOverride.FeeID = dFee.FeeID Then
                                    If FeeOverride.Include = False Then
                                        RemoveDeliqFee.Add(dFee)
                                    Else
                                        dFee.Amount = FeeOverride.Amount
                                        dFee.PercentageAmount = FeeOverride.PercentageAmount
                                    End If


                                End If
                            Next
                        Next
                        For Each dFee As DelinquencyFee In RemoveDeliqFee
                            pcurDelinqStage.DelinquencyFees.Remove(dFee)
                        Next

                        If OverrideStage IsNot Nothing Then
                            pcurDelinqStage.AssessFine = OverrideStage.AssessFine
                            pcurDelinqStage.IncludeCoupon = OverrideStage.IncludeCoupon
                            pcurDelinqStage.SendLetter = OverrideStage.SendLetter
                            pcurDelinqStage.SendStatement = OverrideStage.SendStatement
                            pcurDelinqStage.StatementNote = OverrideStage.StatementNote
                            pcurDelinqStage.StatementHold = OverrideStage.StatementHold
                            pcurDelinqStage.TemplateID = OverrideStage.TemplateID
                            pcurDelinqStage.ManualStage = OverrideStage.ManualStage
                        End If
                        ' The user can adjust the stage before posting. The dialog may return a
                        ' different stage object, and all later values are read from it.
                        Dim ManualDeliqOptions As New frmManualDelinquencyOptions(pcurDelinqStage, True, iClientID)
                        If ManualDeliqOptions.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        Else
                            pcurDelinqStage = ManualDeliqOptions.ManualDelinqStage
                            ManualOnly = ManualDeliqOptions.ManualOnly
                        End If
                        Dim TemplateID As Integer = pcurDelinqStage.TemplateID
                        Dim TemplateName As String = pcurDelinqStage.TemplateName
                        Dim SendLetter As Boolean = pcurDelinqStage.sendletter
                        Dim SendToAllAddresses As Boolean = pcurDelinqStage.SendToAllUnitAddressess
                        Dim OverrideMailMatrix As Boolean = pcurDelinqStage.OverrideMailMatrix
                        Dim SendStatement As Boolean = pcurDelinqStage.SendStatement
                        Dim IncludeCoupon As Boolean = pcurDelinqStage.IncludeCoupon
                        Dim MailingType As AlmeVo.Enums.DelinquencyMailingTypes = pcurDelinqStage.MailingType

                        ' Only a new unit delinquency is built here; DelinquencyID 0 marks it as
                        ' such.
                        pUnitDelinquency = New Delinquency.DelinquencyUnit
                        Dim costCenters As New ArrayList
                        For Each artid As Delinquency.DelinquencyChargeItem In ARTIDS
                            pUnitDelinquency.ARTransactionList.Add(artid.ARTransactionID)
                            pUnitDelinquency.ChargesTotal += artid.Balance
                            ' costCenters keeps each distinct cost center ID once, in first-seen
                            ' order. The fee loop below relies on that.
                            If Not costCenters.Contains(artid.CostCenterID) Then costCenters.Add(artid.CostCenterID)
                        Next

                        pUnitDelinquency.DelinquencyID = 0
                        pUnitDelinquency.ProcessID = dprocess.ProcessID
                        pUnitDelinquency.ProcessName = dprocess.ProcessName
                        pUnitDelinquency.SingleStepProcess = dprocess.SingleStepProcess
                        pUnitDelinquency.DelinquencyDate = DelinquencyDate
                        pUnitDelinquency.StageID = pcurDelinqStage.StageID
                        pUnitDelinquency.ManualStageOnly = pcurDelinqStage.ManualStage
                        pUnitDelinquency.StageDisplayOrder = pcurDelinqStage.DisplayOrder
                        pUnitDelinquency.ProcessDisplayOrder = pcurDelinqStage.ProcessDisplayOrder
                        pUnitDelinquency.StageName = pcurDelinqStage.StageName
                        pUnitDelinquency.StageCode = pcurDelinqStage.StageCode
                        pUnitDelinquency.TemplateID = TemplateID
                        pUnitDelinquency.TemplateName = TemplateName
                        pUnitDelinquency.SendLetterProperty = SendLetter
                        pUnitDelinquency.SendToAllUnitAddressess1 = SendToAllAddresses
                        pUnitDelinquency.CollateStatementsAndLetters1 = pcurDelinqStage.CollateStatementsAndLetters
                        pUnitDelinquency.MailingType = MailingType
                        pUnitDelinquency.OverrideMailMatrix = OverrideMailMatrix
                        pUnitDelinquency.SendLetterOptional = pcurDelinqStage.SendLetterOptional
                        pUnitDelinquency.SendStatement = SendStatement
                        pUnitDelinquency.SendStatementOptional = pcurDelinqStage.SendStatementOptional
                        pUnitDelinquency.IncludeCoupon = IncludeCoupon
                        pUnitDelinquency.AccountNumber = uaCurUnitAccount.AccountNumber
                        pUnitDelinquency.UnitNumber = uCurUnit.UnitNumber
                        pUnitDelinquency.UnitID = uCurUnit.UnitID
                        pUnitDelinquency.GroupID = uCurUnit.GroupID
                        pUnitDelinquency.UnitAccountID = iUnitAccountID
                        pUnitDelinquency.TAcctID = SelectedTAcctID
                        pUnitDelinquency.TAcctName = SelectedTAcctName
                        pUnitDelinquency.IsCurrentOwner = mCurUnitAccount.IsCurrent
                        pUnitDelinquency.StatementNote = pcurDelinqStage.StatementNote
                        pUnitDelinquency.HomeOwnerName = uCurUnit.CurrentPrimaryOwnerDisplayName

                        ' UnitItems groups the new delinquency under its unit for
                        ' PostDelinquencies. Its identity fields are copied from pUnitDelinquency
                        ' rather than read again from the unit.
                        UnitItems.CombineFees = cdp.DelinquencyProcess.CombineFees
                        UnitItems.TAcctID = pUnitDelinquency.TAcctID
                        UnitItems.TAcctName = pUnitDelinquency.TAcctName
                        UnitItems.UnitAccountID = pUnitDelinquency.UnitAccountID
                        UnitItems.GroupID = pUnitDelinquency.GroupID
                        UnitItems.UnitAccountNumber = pUnitDelinquency.AccountNumber
                        UnitItems.HomeownerName = pUnitDelinquency.HomeOwnerName
                        UnitItems.Address = pUnitDelinquency.Address
                        UnitItems.LotNumber = pUnitDelinquency.LotNumber
                        UnitItems.LastName = pUnitDelinquency.LastName
                        UnitItems.IsCurrentOwner = pUnitDelinquency.IsCurrentOwner
                        UnitItems.ClientName = SharedObjects.Globals.GetClientNameFromID(cdp.ClientID)
                        UnitItems.ClientCode = SharedObjects.Globals.GetClientCodeFromID(cdp.ClientID)
                        UnitItems.UnitNumber = pUnitDelinquency.UnitNumber
                        UnitItems.PreferredLanguage = pUnitDelinquency.PreferredLanguage

                        For Each pdFee As DelinquencyFee In pcurDelinqStage.DelinquencyFees
                            Dim PC As Boolean = False

                            ' The loop sets PC when the charges span more than one positive cost
                            ' center, and leaves dID at the last one in the list. For example, [3,
                            ' 7] gives PC True and dID 7, while [5] gives PC False and dID 5. An
                            ' ID of 0 never sets PC, and an empty list leaves dID at 0.
                            Dim dID As Integer = 0
                            For Each ccID As Integer In costCenters
                                If dID <> ccID Then
                                    If dID > 0 Then
                                        PC = True
                                    End If
                                    dID = ccID
                                End If
                            Next

                            ' A "specified cost center" option always wins. Otherwise the
                            ' specified center is used only when the charges are split across
                            ' centers and the setting is not negative.
                            If cdp.FeeCostCenterOption = Enums.DelinquencyFeeCostCenterOption.SpecifiedCostCenter Then
                                dID = cdp.FeeSpecifiedCostCenter
                            Else
                                If PC And cdp.FeeSpecifiedCostCenter >= 0 Then
                                    dID = cdp.FeeSpecifiedCostCenter
                                End If
                            End If

                            Dim amt As Decimal = pdFee.Amount
                            ' A percentage fee treats Amount as a rate of the charges total. For
                            ' example, Amount 5 on charges of 400 gives 20.
                            If pdFee.Percentage = True Then amt = pdFee.Amount / 100 * pUnitDelinquency.ChargesTotal
                            ' When PercentageAmount is set, Amount becomes a cap. With charges of
                            ' 400, Amount 25 and PercentageAmount 10, the 10% is 40, so the fee is
                            ' 25. With charges of 150, the 10% is 15, so the fee is 15.
                            If pdFee.PercentageAmount > 0 Then
                                Dim amt2 = pUnitDelinquency.ChargesTotal * (pdFee.PercentageAmount / 100)

                                If amt2 > pdFee.Amount Then
                                    amt = pdFee.Amount
                                Else
                                    amt = amt2
                                End If
                            End If


                            ' The posting code comes from the fee type through the client's
                            ' process links, not from the fee itself.
                            Dim pCode As Integer = cdp.GetPostingCodeIDByFeeType(pdFee.FeeTypeID)
                            Dim DelFee As New Delinquency.PostableDelinquencyFee(pCode, amt, pdFee.Description, pdFee.FeeTypeID, pdFee.FeeTypeName, DelinquencyDate, pUnitDelinquency.TAcctID, cdp.DelinquencyProcessID, pcurDelinqStage.StageID, pdFee.OptionalItem, dID)
                            Dim AddFee As Boolean = True
                            ' A fee is skipped when one with the same posting code, fee type and
                            ' amount is already on the delinquency. This stops identical stage
                            ' fees from posting twice.
                            For Each aFee As Delinquency.PostableDelinquencyFee In pUnitDelinquency.GetDelinquencyFees
                                If DelFee.PostingCodeID = aFee.PostingCodeID And DelFee.FeeTypeID = aFee.FeeTypeID And DelFee.FeeAmount = aFee.FeeAmount Then
                                    AddFee = False
                                End If
                            Next
                            If AddFee = True Then
                                pUnitDelinquency.AddDelinquencyFee(DelFee)
                            End If
                        Next
                    End If
                    ' All four dates default to today. They change only through the dialog that
                    ' fits the case below.
                    Dim DueDate As Date = Date.Today
                    Dim StatementAsOfDate As Date = Date.Today
                    Dim postDate As Date = Date.Today
                    Dim FeeDate As Date = Date.Today
                    ' A statement needs due, start, as-of and fee posting dates. Without a
                    ' statement, only fees need a date. If there is neither a statement nor any
                    ' fees, today is kept.
                    If pUnitDelinquency.SendStatement Then
                        Dim RunDelinq As New frmRunDelinquencyDate(False, Nothing, "Statement Date", False)
                        If RunDelinq.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        Else
                            DueDate = RunDelinq.StatementDueDate
                            StatementAsOfDate = RunDelinq.StatementStartDate
                            postDate = RunDelinq.AsOfDate
                            FeeDate = RunDelinq.FeePostingDate
                        End If
                    ElseIf pUnitDelinquency.GetDelinquencyFees.Count > 0 Then
                        Dim pdate As New SharedObjects.frmSelectDate("Select Posting Date for Fees")
                        If pdate.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        Else
                            FeeDate = pdate.SelectedDate
                        End If
                    End If


                    ' PostDelinquencies takes a list of unit groupings. Here the list holds one
                    ' unit with one new delinquency.
                    Dim delinqProcessing As New DelinquencyProcessing(SharedObjects.Globals.gUsr)
                    Dim items As New ArrayList
                    UnitItems.NewDelinquencyItems.Add(pUnitDelinquency)
                    items.Add(UnitItems)

                    Dim ExceptionItems As New ArrayList
                    Dim Processed As Integer = 0
                    ' The stage's letter template is registered once on the unit grouping, and
                    ' only when it is a positive ID.
                    If Not pUnitDelinquency Is Nothing AndAlso Not UnitItems.TemplateIDS.Contains(pUnitDelinquency.TemplateID) AndAlso pUnitDelinquency.TemplateID > 0 Then UnitItems.TemplateIDS.Add(pUnitDelinquency.TemplateID)
                    Dim Bundles As New List(Of SendLetterResult)
                    ' The second-to-last argument asks for letters when the stage sends them
                    ' either always or optionally. Letter results collect in Bundles.
                    If delinqProcessing.PostDelinquencies(items, 0, FeeDate, StatementAsOfDate, postDate, DueDate, DelinquencyDate, ExceptionItems, Processed, ManualOnly, True, "", False, False, Bundles, sRes, pcurDelinqStage.SendLetter Or pcurDelinqStage.SendLetterOptional, False) Then

                    Else
                        ' A general error message stops the method before the reload. If there is
                        ' none, per-item exceptions are joined into one message instead.
                        If sRes <> "" Then
                            MsgBox(sRes, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        Else
                            For Each sr As String In ExceptionItems
                                sRes &= sr & vbCrLf
                            Next
                            If sRes <> "" Then MsgBox(sRes, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        End If
                    End If
                End If
                ' Runs once the charge selection was confirmed, even if the process dialog was
                ' cancelled, so the grid shows any posted changes.
                Me.ReloadThisTransactionAccount()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub


    ''' <summary>
    ''' Captures the two toolbar toggles and the window size, state and position. It overwrites the
    ''' settings file each time, because FileMode.Create truncates an existing file.
    ''' </summary>
    Private Sub SaveSettings()
        Dim output As FileStream
        Dim bin As BinaryFormatter

        ' Creates a settings object when LoadSettings found no file or failed, so the save still
        ' works.
        If artS Is Nothing Then artS = New ARTSettings
        output = New FileStream(Globals.gUserSettingsPath & "artsettings.bin", FileMode.Create)
        bin = New BinaryFormatter()
        artS.ShowReversals = tsbShowReversals.Down
        artS.ShowNotationColumn = tsbNotationColumn.Down
        artS.FormWidth = Me.Width
        artS.FormHeight = Me.Height
        artS.Maximized = (Me.WindowState = FormWindowState.Maximized)
        artS.Location = Me.Location
        bin.Serialize(output, artS)
        output.Close()

    End Sub
    ''' <summary>
    ''' Restores only the toggle states and the notation column. The saved window geometry is not
    ''' applied here.
    ''' </summary>
    Private Sub LoadSettings()
        Dim input As FileStream = Nothing
        Dim bin As BinaryFormatter

        bin = New BinaryFormatter()
        If System.IO.File.Exists(Globals.gUserSettingsPath & "artsettings.bin") Then
            Try
                input = New FileStream(Globals.gUserSettingsPath & "artsettings.bin", FileMode.Open)
                ' If reading fails, the error is swallowed and artS keeps whatever it held before.
                ' The form then stays at its designer defaults.
                artS = CType(bin.Deserialize(input), ARTSettings)
                input.Flush()
                input.Close()
                Me.tsbShowReversals.Down = artS.ShowReversals
                Me.tsbNotationColumn.Down = artS.ShowNotationColumn
                ' Column visibility follows the restored toggle, and the caption names the action
                ' the next click will perform.
                Me.colText.Visible = tsbNotationColumn.Down
                If colText.Visible = True Then
                    tsbNotationColumn.Caption = "Hide Notation Column"
                Else
                    tsbNotationColumn.Caption = "Show Notation Column"
                End If
            Catch ex As Exception
                If Not input Is Nothing Then
                    input.Flush()
                    input.Close()
                End If
            End Try
        End If

    End Sub

    '-------------------------------------------------------------------------------
    Public Sub AddToPCBuckets(ByRef pcBuckets As ArrayList, ByVal art As ARTransaction) Implements ITransactionAccountView.AddToPCBuckets
        ' Adds a transaction's open amount to the bucket for its posting code. A new bucket is
        ' created on first sight, and its Tag holds the running Decimal total. For example, two
        ' transactions under code ID 4 with open amounts 50 and 30 leave one ListItem whose Tag is
        ' 80.
        Dim pc As CaliberData.PostingCode = art.PostingCode
        Dim item As ListItem = Nothing
        ' The open amount is read from the SourceDT row at the transaction's index in
        ' ARTCollection. SourceDT rows must therefore stay in the same order as the collection.
        Dim balance As Decimal = xNullFunctions.decNull(SourceDT.Rows(ARTCollection.IndexOf(art))("Open Amount"))
        For Each i As ListItem In pcBuckets
            If i.Value = pc.ID Then
                item = i
                Exit For
            End If
        Next
        If item Is Nothing Then
            Dim newLI As New ListItem(pc.PostingCode, pc.ID)
            newLI.Tag = balance
            pcBuckets.Add(newLI)
        Else
            ' decNull turns the stored Tag back into a Decimal before the new balance is added to
            ' it.
            item.Tag = xNullFunctions.decNull(item.Tag) + balance
        End If
    End Sub

    '-------------------------------------------------------------------------------
    Public Sub SelectItem(ByVal tid As Integer) Implements ITransactionAccountView.SelectItem
        ' Selects the grid row of the first transaction with this ID, using its position in
        ' ARTCollection as the row handle. If no ID matches, nothing is selected.
        For Each art As ARTransaction In ARTCollection
            If art.ID = tid Then
                gvmain.SelectRow(ARTCollection.IndexOf(art))
                Exit For
            End If
        Next
    End Sub

End Class
