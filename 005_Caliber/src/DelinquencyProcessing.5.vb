Imports Common_Objects
Imports Delinquency
Imports Delinquency_Helper
Imports System.Math
Imports BelteLin
Imports BelteLin.Enums
Imports System.Reflection
Imports Serilog
Imports CommonClasses
Imports Notes
Imports Validation
Imports AlmeVo.xNullFunctions
Imports AlmeVo.zDateFunctions
Imports Alerts
Imports LoggingService
Imports SharedObjects
Imports System.ComponentModel
Imports DataCore.Core

Partial Public Class DelinquencyProcessing

    'Delinquency Feature Route - For ByCharge Process
    Private Function RunDelinquencyByCharge(ByVal LateFeeDate As Date, ByVal PostingDate As Date, ByRef cdp As ClientDelinquencyProcess, ByRef dsLC As DataSet _
                                            , ByRef cdi As ClientDelinquencyUnits, ByRef iCount As Integer, ByRef dp As DelinquencyProcess, ByVal deldate As Date, ByVal bIncludePriorOwners As Boolean, ByRef erMsg As String) As Boolean

        ' Started before Try so the Finally block logs the elapsed time on every exit, including
        ' failures.
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            Dim ds As New DataSet
            'First Get all Open Charges for all Accounts Meeting the Criteria
            Dim sCmd As String = ""
            sCmd = "EXEC [LoadOpenBalancesByClientToDate] " & iNull(cdp.ClientID, 1) & ", " & dNull(deldate, 1)

            ' On a failed load, erMsg comes from SelectFill and nothing has been added to cdi yet.
            If Not DT.SelectFill(sCmd, "OpenBalances", ds, erMsg) Then
                Return False
            End If
            '' ''STEP 1: HANDLE ALL NEW CHARGES
            'Loop Through open balances and find accounts with new charges Excluding Exceptions and adhering to date parameters

            'Delete Prior Owners
            If Not bIncludePriorOwners Then
                ' Rows are gathered first and deleted afterwards, and AcceptChanges then removes
                ' them from ds. Only ds, which the existing-process check further down uses, loses
                ' prior owners; charge rows in dsLC are not filtered by ownership here.
                Dim dr As DataRow
                Dim al As New ArrayList
                For Each dr In ds.Tables("OpenBalances").Select("IsCurrent = 0")
                    al.Add(dr)
                Next
                Dim ph As Object
                For Each ph In al
                    CType(ph, DataRow).Delete()
                Next
                ds.Tables("OpenBalances").AcceptChanges()
            End If


            'Get the Amount for this charge if applicable
            If cdp.PostingCodeIDs.Count > 0 Then

                'We have some specific posting codes to load, build a posting code ID filter
                'build a filter, if the client has no posting codes assiged to delinquency then all will be used
                Dim sPostingCodeFilter As String = ""
                Dim iPC As Integer
                For Each iPC In cdp.PostingCodeIDs
                    If sPostingCodeFilter = "" Then
                        sPostingCodeFilter = " AND (PostingCodeID = " & iNull(iPC, 1)
                    Else
                        sPostingCodeFilter &= " OR PostingCodeID = " & iNull(iPC, 1)
                    End If
                    ' The closing parenthesis is added when the current ID is the list's last one
                    ' by IndexOf. IndexOf finds the first match, so this relies on each ID
                    ' appearing only once in the list.
                    If cdp.PostingCodeIDs.IndexOf(iPC) = cdp.PostingCodeIDs.Count - 1 Then 'lot of code but close parrens if selected posting codes
                        sPostingCodeFilter &= ") "
                    End If
                Next

                'now filter the latechargerows so low balalnces arent curred only qualifying posting codes
                'Load all the AR Rows to be parsed into individual accounts and delinquencies
                Dim drowAr As DataRow
                ' Rows without a configured stage are dropped, and the sort by UnitAccountID keeps
                ' each account's charges together. A MaximumBalance of 0 in the test below means
                ' no upper limit.
                For Each drowAr In dsLC.Tables("OpenLateCharges").Select("HasConfiguredStage IS NOT NULL " & sPostingCodeFilter, "UnitAccountID")
                    'Declare delinquency unit to keep from loading over and over
                    Dim du As DelinquencyUnit = Nothing
                    'Test to see if the Account meets all conditions
                    If (decNull(drowAr("Balance")) >= cdp.MinimumBalance) And (decNull(drowAr("Balance")) <= cdp.MaximumBalance Or cdp.MaximumBalance = 0D) Then       'account is within min and max ok test for prossing transactions
                        'Saves considerable time and load to database
                        'Store Client Name and Code to pass to next routine
                        cdi.ClientCode = sNull(drowAr("ClientCode"), , True)
                        cdi.ClientName = sNull(drowAr("ClientName"), , True)
                        ' iCount counts charge rows within the balance limits, before the posting
                        ' code, stage and exception tests. It can exceed the number of queued
                        ' items and count one account more than once.
                        iCount += 1

                        If cdp.PostingCodeIDs.Contains(iNull(drowAr("PostingCodeID"))) Then
                            Dim bTransactionWithinRange As Boolean = False
                            Dim dtePostingDate As DateTime = dNull(drowAr("PostingDate"))
                            Dim gstage As DelinquencyStage = Nothing
                            Dim gst As DelinquencyStageOverride = Nothing
                            ' Whole days from the charge's posting date to LateFeeDate. A charge
                            ' posted 30 days earlier gives 30; one posted after LateFeeDate gives
                            ' a negative count.
                            Dim iDaysLate As Integer = DateDiff(DateInterval.Day, dtePostingDate, LateFeeDate)

                            'If there are stages to be processed add them
                            If dp.Stages.Count > 0 Then
                                'New Routine Process all stages that should have been processed to date
                                gstage = dp.Stages(0)
                                'If the date parameter is less than the start date of the process then we dont want to process anything 
                                If iDaysLate < cdp.DaysToStartProcess Then
                                    ' Only the first stage of the process is ever applied here.
                                    ' With no stages, or fewer days late than DaysToStartProcess,
                                    ' gstage stays Nothing and the row is skipped.
                                    gstage = Nothing
                                End If
                            End If

                            If Not gstage Is Nothing Then
                                'Collect the amount that was due as of this stage
                                'Reset the due amount each time a new stage is processed
                                'Reset the bTransactionWithinRange for each stage
                                'Check to see that the start date of the process is within range
                                If dtePostingDate.AddDays(cdp.DaysToStartProcess) <= LateFeeDate Then bTransactionWithinRange = True

                                'New Routine Collect the Stage that should have been processed to date
                                'Start with the most advanced and work back to the original stage processed
                                'Now run through the dates and find out what, if anything is due 
                                'First Cycle All Delinquencies to see if the transaction is in Delinquency range.
                                'If a Fine is owed as of the most advanced stage then we will assume all previous stages have been applied

                                Dim ObjQuery As String = "UnitAccountID=" & iNull(drowAr("UnitAccountID"), 1)

                                ' A delinquency exception that ends on or after the posting date
                                ' plus the stage's DaysLate only takes the charge out of range.
                                ' The account is still queued below, just without fees. The loop
                                ' stops at the first such exception.
                                For Each rw As DataRow In dsLC.Tables("LateFeeExceptions").Select(ObjQuery)
                                    If bTransactionWithinRange AndAlso dtePostingDate.AddDays(gstage.DaysLate) <= dNull(rw("EndDate")) AndAlso bNull(rw("Delinquency")) Then bTransactionWithinRange = False
                                    If Not bTransactionWithinRange Then
                                        Exit For
                                    End If
                                Next

                                'Run Through Excusions after setting dte own a date to test against (i was passing last late charge date rather than todays date)
                                Dim bExceptionEncountered As Boolean = False

                                ' Unlike the range check above, this one skips the whole charge
                                ' row. If any delinquency exception ends on or after LateFeeDate,
                                ' no unit is built and no open process is attached for this row.
                                For Each rw As DataRow In dsLC.Tables("LateFeeExceptions").Select(ObjQuery)
                                    If (LateFeeDate <= dNull(rw("EndDate"))) AndAlso bNull(rw("Delinquency")) Then
                                        bExceptionEncountered = True
                                    End If
                                Next
                                If Not bExceptionEncountered Then 'only process if an exception is not uncovered
                                    'Ok so it is an account, transaction to be processed
                                    'Find out if there is a log table number overide at the stage level
                                    'if there is an override it means that a different template is used
                                    'Collect the Mailing Options from either the stage or override
                                    'Set default and then apply override
                                    'If override not found then these values stay intact
                                    Dim nTemplateID As Integer = gstage.TemplateID
                                    Dim sTemplateName As String = gstage.TemplateName
                                    Dim bSendLetter As Boolean = gstage.SendLetter
                                    Dim bSendToallUnitAddresses As Boolean = gstage.SendToAllUnitAddressess
                                    Dim bCollateStatementsAndLetters As Boolean = gstage.CollateStatementsAndLetters
                                    ' OverrideMailMatrix always comes from the stage; the override
                                    ' block below leaves it unchanged.
                                    Dim bOverrideMailMatrix As Boolean = gstage.OverrideMailMatrix
                                    Dim bSendLetterOptional As Boolean = gstage.SendLetterOptional
                                    Dim bSendStatement As Boolean = gstage.SendStatement
                                    Dim sStatementNotes As String = gstage.StatementNote
                                    Dim bSendStatementOptional As Boolean = gstage.SendStatementOptional
                                    Dim bIncludeCoupon As Boolean = gstage.IncludeCoupon
                                    Dim bManulStage As Boolean = gstage.ManualStage
                                    Dim dmt As AlmeVo.Enums.DelinquencyMailingTypes = gstage.MailingType

                                    If Not gst Is Nothing Then
                                        'An override was found so replace the variables
                                        nTemplateID = gst.TemplateID
                                        sTemplateName = gst.TemplateName
                                        bSendLetter = gst.SendLetter
                                        bSendToallUnitAddresses = gst.SendToAllUnitAddressess
                                        bCollateStatementsAndLetters = bNull(gst.CollateStatementsAndLetters)
                                        bSendLetterOptional = gst.SendLetterOptional
                                        bSendStatement = gst.SendStatement
                                        sStatementNotes = IIf(gst.StatementNote <> "", gst.StatementNote, gstage.StatementNote)
                                        dmt = gst.MailingType
                                        bSendStatementOptional = gst.SendStatementOptional
                                        bIncludeCoupon = gst.IncludeCoupon
                                        bManulStage = gst.ManualStage
                                    End If
                                    'This call would be replaced I we are just adding the statement note at the client level that does not change with amount
                                    If sStatementNotes = "" Then sStatementNotes = DirectCast(Globals.gCore.GetObjectFromIDFull(MainObjectTypes.Clients, iNull(drowAr("ClientID"))), Client).StatementNote

                                    'Ok Create a delinquency transaction here, fill in all date
                                    du = New DelinquencyUnit
                                    du.FromGroupedProcess = dp.GroupTransactions
                                    du.MostAdvancedDelStatus = sNull(drowAr("MaxDelinquencyStage"), , True)
                                    du.MostAdvancedDelStageID = iNull(drowAr("MaxDelinquencyStageID"))
                                    du.MostAdvancedDelStatusDisplayOrder = iNull(drowAr("MaxDelinquencyStageDisplayOrder"))
                                    ' Each unit carries this single charge row, whose cost center
                                    ' and balance drive the fee below.
                                    du.ARTransactionList.Add(iNull(drowAr("ARTransactionID"), , True))
                                    du.ArTransactionRows.Add(New ObjectDataRow(drowAr))
                                    du.DelinquencyID = 0
                                    du.ProcessID = dp.ProcessID
                                    du.ProcessName = dp.ProcessName
                                    du.SingleStepProcess = dp.SingleStepProcess
                                    du.DelinquencyDate = LateFeeDate
                                    du.StageID = gstage.StageID
                                    du.ManualStageOnly = bManulStage
                                    du.StageDisplayOrder = gstage.DisplayOrder
                                    du.ProcessDisplayOrder = gstage.ProcessDisplayOrder
                                    du.StageName = gstage.StageName
                                    du.StageCode = gstage.StageCode
                                    du.TemplateID = nTemplateID
                                    du.TemplateName = sTemplateName
                                    du.SendLetterProperty = bSendLetter
                                    du.SendToAllUnitAddressess1 = bSendToallUnitAddresses
                                    du.CollateStatementsAndLetters1 = bCollateStatementsAndLetters
                                    du.MailingType = dmt
                                    du.OverrideMailMatrix = bOverrideMailMatrix
                                    du.SendLetterOptional = bSendLetterOptional
                                    du.SendStatement = bSendStatement
                                    du.SendStatementOptional = bSendStatementOptional
                                    du.StatementNote = sStatementNotes
                                    du.IncludeCoupon = bIncludeCoupon
                                    du.AccountNumber = sNull(drowAr("AccountNumber"), , True)
                                    du.PreferredLanguage = sNull(drowAr("PreferredLanguage"), , True)
                                    du.UnitNumber = sNull(drowAr("UnitNumber"), , True)
                                    du.UnitID = iNull(drowAr("UnitID"), , True)
                                    du.GroupName = sNull(drowAr("GroupName"), , True)
                                    du.GroupID = iNull(drowAr("GroupID"), , True)
                                    du.PostingDate = PostingDate
                                    du.HomeOwnerName = sNull(drowAr("Homeowner"), , True)
                                    du.Address = sNull(drowAr("Address"), , True)
                                    du.LotNumber = sNull(drowAr("LotNumber"), , True)
                                    du.LastName = sNull(drowAr("LastName"), , True)
                                    du.IsCurrentOwner = bNull(drowAr("IsCurrent"), , True)
                                    du.TAcctID = iNull(drowAr("TAcctID"), , True)
                                    du.TAcctName = sNull(drowAr("TAcctName"), , True)
                                    ' This charge's balance, not the account's, is the base for
                                    ' percentage fees.
                                    du.ChargesTotal = decNull(drowAr("Balance"))
                                    du.UnitAccountID = iNull(drowAr("UnitAccountID"), , True)

                                    ' Only the first LastPaymentData row of the account is read.
                                    ' Its balance is always taken, but amount and date only when a
                                    ' payment date exists. With no row, the unit keeps its
                                    ' defaults.
                                    Dim dra() As DataRow = dsLC.Tables("LastPaymentData").Select("UnitAccountID = " & iNull(du.UnitAccountID, 1))
                                    Dim drap As DataRow
                                    For Each drap In dra
                                        If Not IsDBNull(drap("LastPaymentDate")) Then
                                            du.LastPaymentAmount1 = decNull(drap("LastPaymentAmount"))
                                            du.LastPaymentDate = dNull(drap("LastPaymentDate"))
                                        End If
                                        du.CurrentAccountBalance = decNull(drap("CurrentBalance"))
                                        Exit For
                                    Next

                                    If bTransactionWithinRange Then
                                        'The transaction is in range and should be processed if it is not excluded by an exception
                                        'Test the stage to see if it should be assessing fees
                                        If gstage.AssessFine Then
                                            'Test each fee
                                            'Check for the to see if it should be processed 
                                            'Create the fee to be posted
                                            'Only create the fee if the fee ID is not in the list of exclusions
                                            For Each DF As DelinquencyFee In gstage.DelinquencyFees
                                                ' decEnteredAMount keeps the configured amount
                                                ' before any percentage math, so the fee definition
                                                ' records both what was entered and what was
                                                ' charged.
                                                Dim decAmount As Decimal = DF.Amount
                                                Dim decEnteredAMount As Decimal = DF.Amount
                                                Dim bPercent As Boolean = DF.Percentage
                                                Dim decPercentAmount As Decimal = DF.PercentageAmount

                                                'Check for Balance Percentage Fee
                                                If DF.Percentage Then    'Calculate the overage amount or the delinquency amount, balance amount is what is used to calculate the late fee, for normal calcs balance=delquency amount
                                                    ' Amount is read as a percent of this charge's
                                                    ' balance: Amount 10 on a balance of 250 gives 25.
                                                    decAmount = DF.Amount / 100 * du.ChargesTotal
                                                End If

                                                'test if there is a fine percent capped
                                                If DF.PercentageAmount > 0 Then
                                                    'Need to calculate the percentage on the balance, if the balance is under the fine then thats all we charge, otherwise the fine amount is charged
                                                    Dim decAmountPercent As Decimal = du.ChargesTotal * (DF.PercentageAmount / 100)
                                                    ' Capped percentage: PercentageAmount is the rate
                                                    ' and Amount the cap. With rate 5 and cap 20, a
                                                    ' balance of 300 gives 15, while a balance of 600
                                                    ' gives 30, which is capped to 20. This runs after
                                                    ' the plain percentage branch, so its result wins
                                                    ' when both are set.
                                                    decAmount = If(decAmountPercent > DF.Amount, DF.Amount, decAmountPercent)
                                                End If

                                                'Apply any fee override defined for this stage
                                                Dim bIncludeFee As Boolean = True
                                                ' Every override matching this stage and fee is
                                                ' applied in list order. The last match decides the
                                                ' amount and whether the fee is kept, and a match
                                                ' with Include False drops the fee.
                                                For Each dfo As DelinquencyFeeOverride In cdp.FeeOverrides
                                                    If dfo.StageID = gstage.StageID AndAlso dfo.FeeID = DF.FeeID Then
                                                        decAmount = dfo.Amount
                                                        decEnteredAMount = dfo.Amount
                                                        bPercent = dfo.Percentage
                                                        decPercentAmount = dfo.PercentageAmount
                                                        If dfo.Percentage Then
                                                            decAmount = dfo.Amount / 100 * du.ChargesTotal
                                                        End If
                                                        If dfo.PercentageAmount > 0 Then
                                                            Dim decOverridePercent As Decimal = du.ChargesTotal * (dfo.PercentageAmount / 100)
                                                            decAmount = If(decOverridePercent > dfo.Amount, dfo.Amount, decOverridePercent)
                                                        End If
                                                        If Not dfo.Include Then
                                                            bIncludeFee = False
                                                        Else
                                                            bIncludeFee = True
                                                        End If
                                                    End If
                                                Next

                                                If bIncludeFee Then
                                                    ' -1 means no cost center chosen yet. With the
                                                    ' specified option the fee always goes to
                                                    ' FeeSpecifiedCostCenter. Otherwise it takes the
                                                    ' first charge row's cost center, and falls back to
                                                    ' FeeSpecifiedCostCenter only when the rows differ
                                                    ' and that setting is above 0.
                                                    Dim icstr As Integer = -1
                                                    Dim bmultiplecc As Boolean = False
                                                    If cdp.FeeCostCenterOption = AlmeVo.Enums.DelinquencyFeeCostCenterOption.SpecifiedCostCenter Then
                                                        icstr = cdp.FeeSpecifiedCostCenter
                                                    Else
                                                        For Each drdu In du.ArTransactionRows
                                                            If iNull(drdu("CostCenterID")) <> icstr Then
                                                                If icstr > -1 Then
                                                                    bmultiplecc = True
                                                                Else
                                                                    icstr = iNull(drdu("CostCenterID"))
                                                                End If
                                                            End If
                                                        Next
                                                        If bmultiplecc And cdp.FeeSpecifiedCostCenter > 0 Then
                                                            icstr = cdp.FeeSpecifiedCostCenter
                                                        End If
                                                    End If
                                                    ' When no cost center was found the fee is posted
                                                    ' with 0 rather than -1.
                                                    If icstr = -1 Then icstr = 0

                                                    ' The fee posts under the code mapped to its fee
                                                    ' type, not under the charge's own posting code.
                                                    Dim pcid As Integer = cdp.GetPostingCodeIDByFeeType(DF.FeeTypeID)

                                                    Dim pfee As New PostableDelinquencyFee(pcid, decAmount, DF.Description, DF.FeeTypeID, DF.FeeTypeName, PostingDate, du.TAcctID, cdp.DelinquencyProcessID, gstage.ProcessDisplayOrder, DF.OptionalItem, icstr)
                                                    pfee.SetFeeDefinition(DF.FeeID, decEnteredAMount, bPercent, decPercentAmount, du.ChargesTotal)
                                                    'Test to see if the matching fine has already been posted 
                                                    Dim bCreateAndpostThisFee As Boolean = True
                                                    For Each pf As PostableDelinquencyFee In du.GetDelinquencyFees
                                                        'if there is a fee this has already been posted do not post it again
                                                        If pfee.PostingCodeID = pf.PostingCodeID And pfee.FeeTypeID = pf.FeeTypeID And pfee.FeeAmount = pf.FeeAmount Then
                                                            bCreateAndpostThisFee = False
                                                        End If
                                                    Next
                                                    If bCreateAndpostThisFee Then 'make sure the fee hasn't already been posted.
                                                        du.AddDelinquencyFee(pfee)
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If

                                    'Add the transaction to the UnitDelinquencies routine for Posting
                                    'Check to see if the unit is in the collection yet 
                                    Dim dui As DelinquencyUnitItems
                                    ' cdi holds one item per UnitAccountID. The first qualifying
                                    ' charge row of an account fills the header. Later rows of
                                    ' that account follow it because of the sort, and only add
                                    ' items to it.
                                    If cdi.Contains(du.UnitAccountID) Then
                                        dui = CType(cdi(cdi.IndexOf(du.UnitAccountID)), DelinquencyUnitItems)
                                    Else
                                        dui = New DelinquencyUnitItems(cdp.ClientID)
                                        'Account from Charges side of the ledger will always be current behind 
                                        dui.MostAdvancedDelStage = du.MostAdvancedDelStatus
                                        dui.MostAdvancedDelStageID = du.MostAdvancedDelStageID
                                        dui.MostAdvancedDelStageDisplayOrder = du.MostAdvancedDelStatusDisplayOrder
                                        'set the combine fees
                                        dui.CombineFees = cdp.DelinquencyProcess.CombineFees
                                        dui.TAcctID = du.TAcctID
                                        dui.TAcctName = du.TAcctName
                                        dui.UnitAccountID = du.UnitAccountID
                                        dui.UnitAccountNumber = du.AccountNumber
                                        dui.HomeownerName = du.HomeOwnerName
                                        dui.PreferredLanguage = du.PreferredLanguage
                                        dui.LastName = du.LastName
                                        dui.Address = du.Address
                                        dui.LotNumber = du.LotNumber
                                        dui.IsCurrentOwner = du.IsCurrentOwner
                                        ' Client name and code come from the client ID, not from
                                        ' the charge row read above.
                                        dui.ClientName = GetClientNameFromID(cdp.ClientID)
                                        dui.ClientCode = GetClientCodeFromID(cdp.ClientID)
                                        dui.UnitNumber = du.UnitNumber
                                        dui.GroupID = du.GroupID
                                        dui.GroupName = du.GroupName
                                        dui.UnitID = du.UnitID
                                        dui.LastPaymentAmount = du.LastPaymentAmount1
                                        dui.LastPaymentDate = du.LastPaymentDate
                                        dui.CurrentAccountBalance = du.CurrentAccountBalance
                                        cdi.Add(dui)

                                    End If

                                    'if the most advanced stage is at a higher level set the information here to show on next batch screen
                                    ApplyMostAdvancedStage(dui, cdp, dsLC, du.UnitAccountID, 0)

                                    'check open processes for this account
                                    Dim openProcssrows() As DataRow = dsLC.Tables("OpenDelinquencyProcesses").Select("UnitAccountID = " & iNull(du.UnitAccountID, 1) & " AND ProcessID = " & iNull(cdp.DelinquencyProcessID, 1) & " AND Used IS NULL")
                                    ' Only open processes whose next action falls after the floor
                                    ' date in the code and on or before LateFeeDate are due.
                                    ' Others stay unmarked, and the later pass applies the same
                                    ' date test to them.
                                    For Each drow As DataRow In openProcssrows
                                        If dNull(drow("NextActionDate")) <= LateFeeDate AndAlso dNull(drow("NextActionDate")) > New Date(2000, 1, 1) Then
                                            Dim existing As New ExistingDelinquencyUnitItem(New ObjectDataRow(drow), cdp, PostingDate, LateFeeDate, False)
                                            dui.ExistingDelinquencyItems.Add(existing)
                                            ' Marking the row in dsLC makes it skipped by later
                                            ' charge rows of the same account and by the later
                                            ' pass over open processes, which both select Used IS
                                            ' NULL. Each open process is therefore queued once.
                                            ' The mark stays in the caller's dataset.
                                            drow("Used") = "X"
                                        End If
                                    Next
                                    'accounts already added to processes
                                    If du.ProcessID > 0 Then
                                        ' The new item is queued only when the process has an ID.
                                        ' The header and any due open processes are added either
                                        ' way.
                                        dui.NewDelinquencyItems.Add(du)
                                    End If
                                End If
                            End If
                        End If

                    End If
                Next drowAr
            End If

            'hande existing_____________________________________________________
            'Look for any transactions in the delinquency process that have a next action date <= Present
            'Therefore this is not an existing delinquent account
            Dim rows() As DataRow = dsLC.Tables("OpenDelinquencyProcesses").Select("ProcessID = " & iNull(cdp.DelinquencyProcessID, 1) & " AND Used IS NULL")

            ' This pass picks up open processes not attached above, including accounts with no
            ' qualifying new charge. It is the only step that runs when the client has no posting
            ' codes, since the charge step is then skipped.
            For Each drow As DataRow In rows
                If dNull(drow("NextActionDate")) <= LateFeeDate AndAlso dNull(drow("NextActionDate")) > New Date(2000, 1, 1) Then
                    'check if there are still exceptions on this one skip if there is.
                    Dim boolIsException As Boolean = False
                    ' Same exception rule as the charge step: any delinquency exception ending on
                    ' or after LateFeeDate keeps this process out of the batch.
                    For Each rw As DataRow In dsLC.Tables("LateFeeExceptions").Select("UnitAccountID=" & iNull(drow("UnitAccountID"), 1))
                        If (LateFeeDate <= dNull(rw("EndDate"))) AndAlso bNull(rw("Delinquency")) Then
                            boolIsException = True
                        End If
                    Next
                    'Test if account still meets criteria and Now can be processed Drow accountnumber has problems with everdue triggers
                    If MeetsProcessMinimumBalance(drow, cdp) AndAlso ProcessThisExistingDelinquencyByCharge(drow, cdp, ds, iNull(drow("UnitAccountID")), iNull(drow("DelinquencyID"))) AndAlso Not boolIsException Then

                        Dim existing As New ExistingDelinquencyUnitItem(New ObjectDataRow(drow), cdp, PostingDate, LateFeeDate, False)
                        Dim dui As DelinquencyUnitItems
                        If cdi.Contains(iNull(existing.UnitAccountID)) Then
                            dui = CType(cdi(cdi.IndexOf(existing.UnitAccountID)), DelinquencyUnitItems)
                        Else
                            dui = New DelinquencyUnitItems(cdp.ClientID)

                            ' With no qualifying charge for this account, the header is filled
                            ' from the open process row.
                            dui.MostAdvancedDelStage = sNull(drow("MaxDelinquencyStage"), , True)
                            dui.MostAdvancedDelStageID = iNull(drow("MaxDelinquencyStageID"))
                            dui.MostAdvancedDelStageDisplayOrder = iNull(drow("MaxDelinquencyStageDisplayOrder"))
                            dui.CombineFees = cdp.DelinquencyProcess.CombineFees
                            dui.TAcctID = iNull(drow("TAcctID"))
                            dui.TAcctName = sNull(drow("TAcctName"), , True)
                            dui.UnitAccountID = iNull(drow("UnitAccountID"))
                            dui.UnitAccountNumber = sNull(drow("AccountNumber"), , True)
                            dui.HomeownerName = sNull(drow("HomeOwner"), , True)
                            dui.Address = sNull(drow("Address"), , True)
                            dui.LotNumber = sNull(drow("LotNumber"), , True)
                            dui.LastName = sNull(drow("LastName"), , True)
                            dui.IsCurrentOwner = bNull(drow("IsCurrent"), , True)
                            dui.ClientName = GetClientNameFromID(cdp.ClientID)
                            dui.ClientCode = GetClientCodeFromID(cdp.ClientID)
                            dui.UnitNumber = sNull(drow("UnitNumber"), , True)
                            dui.GroupID = iNull(drow("GroupID"), , True)
                            dui.GroupName = sNull(drow("GroupName"), , True)
                            dui.UnitID = iNull(drow("UnitID"), , True)

                            Dim dra() As DataRow = dsLC.Tables("LastPaymentData").Select("UnitAccountID = " & iNull(dui.UnitAccountID, 1))
                            Dim drap As DataRow
                            For Each drap In dra
                                If Not IsDBNull(drap("LastPaymentDate")) Then
                                    ' Here the amount is stored formatted to two decimals with the
                                    ' "$" symbol passed in, and the date as a short date string.
                                    dui.LastPaymentAmount = Functions.FormatCurrency(decNull(drap("LastPaymentAmount")), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
                                    dui.LastPaymentDate = CDate(dNull(drap("LastPaymentDate"))).ToShortDateString
                                End If
                                dui.CurrentAccountBalance = decNull(drap("CurrentBalance"))
                                Exit For
                            Next
                            cdi.Add(dui)
                        End If
                        'if the most advanced stage is at a higher level set the information here to show on next batch screen
                        ApplyMostAdvancedStage(dui, cdp, dsLC, existing.UnitAccountID, 0)
                        dui.ExistingDelinquencyItems.Add(existing)
                    End If
                End If
            Next

            ' True is also returned when nothing qualified, in which case cdi may be unchanged.
            Return True
        Catch ex As Exception
            ' Any exception ends the run with False. cdi, iCount and the Used marks in dsLC keep
            ' whatever was added before it.
            erMsg = ex.Message
            Return False
        Finally
            'method exit logging
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Function

End Class
