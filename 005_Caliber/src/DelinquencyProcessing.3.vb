' These private helpers support a delinquency run by reading DataSet tables and the stage
' definitions of a ClientDelinquencyProcess. One pair finds the most advanced stage recorded for a
' unit account in the OpenDelinquencyProcesses table and maps its stage ID to that stage's display
' order within the process. Another checks a row's delinquent amount against the process minimum.
' The two ProcessThisExistingDelinquency variants test a balance against the advance, repeat and
' no-action thresholds of the stage a delinquency last reached, and on a repeat they point the
' row's NextStageID back at that stage. Every helper logs entry, faults and elapsed time through
' MethodTimeLogger and rethrows any exception.
Imports Caliber.Delinquency
Imports Caliber.Common_Objects
Imports System.Data.SqlClient
Imports AlmeVo
Imports AlmeVo.Enums

Partial Public Class DelinquencyProcessing

#Region "Private helper methods"
    ''' <summary>
    ''' Scans the process stages in collection order and returns the ProcessDisplayOrder of the
    ''' first stage whose StageID matches. It returns -1 when the ID is zero or negative, or when no
    ''' stage has that ID.
    ''' </summary>
    Private Shared Function MostAdvancedStageProcessOrder(cdp As ClientDelinquencyProcess, MaxDelinquencyStageID As Integer) As Integer

        Const MethodName As String = "Delinquency.Run Delinquency Process"

        ' Log the method name and start the timer
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), MethodName, {cdp, MaxDelinquencyStageID}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try
            ' If MaxDelinquencyStageID is 0 or negative, there are no delinquency stages, so return -1
            If MaxDelinquencyStageID <= 0 Then
                Return -1
            End If

            For Each ds As DelinquencyStage In cdp.DelinquencyProcess.Stages
                If ds.StageID = MaxDelinquencyStageID Then
                    Return ds.ProcessDisplayOrder
                End If
            Next
            Return -1

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw

        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, MethodName)

        End Try

    End Function

    ''' <summary>
    ''' Fills the most-advanced-stage fields of DelUnitItems from the OpenDelinquencyProcesses rows
    ''' for this unit account and process. The fields are assigned once per matching row, so with
    ''' several rows the last row's values remain, and with no rows DelUnitItems is left untouched.
    ''' </summary>
    Private Shared Sub ApplyMostAdvancedStage(DelUnitItems As DelinquencyUnitItems, cdp As ClientDelinquencyProcess, dsLC As DataSet, UnitAccountID As Integer, TAcctID As Integer)

        Const MethodName As String = "Delinquency.Run Delinquency Process"

        ' Log the method name and start the timer
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), MethodName, {DelUnitItems, cdp, dsLC, UnitAccountID, TAcctID}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try
            Dim sSearch As String = "UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1, True) & " AND ProcessID = " & xNullFunctions.iNull(cdp.DelinquencyProcessID, 1, True)
            ' A TAcctID of zero or less drops the tenant-account filter, so rows for every TAcctID
            ' under this unit account and process match.
            If TAcctID > 0 Then
                sSearch &= " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1, True)
            End If
            Dim dra() As DataRow = dsLC.Tables("OpenDelinquencyProcesses").Select(sSearch)
            For Each dr As DataRow In dra
                DelUnitItems.MostAdvancedDelStage = xNullFunctions.sNull(dr("MaxDelinquencyStage"), 0, True)
                DelUnitItems.MostAdvancedDelStageID = CInt(xNullFunctions.iNull(dr("MaxDelinquencyStageID"), 0, True))
                DelUnitItems.MostAdvancedDelStageDisplayOrder = CInt(xNullFunctions.iNull(dr("MaxDelinquencyStageDisplayOrder"), 0, True))
                DelUnitItems.MostAdvancedDelStageProcessDisplayOrder = CInt(xNullFunctions.iNull(dr("CurrDisplayOrder"), 0, True))
                ' This assignment replaces the CurrDisplayOrder value set on the line above. The
                ' field therefore ends up holding the display order looked up from cdp's stages,
                ' or -1 when MaxDelinquencyStageID is not positive or is not among those stages.
                DelUnitItems.MostAdvancedDelStageProcessDisplayOrder = MostAdvancedStageProcessOrder(cdp, CInt(xNullFunctions.iNull(dr("MaxDelinquencyStageID"), 0, True)))
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw

        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, MethodName)

        End Try

    End Sub
    ''' <summary>
    ''' A row meets the minimum when its DelinquentAmount is at least the process MinimumBalance,
    ''' and equality passes. For example, an amount of 150 against a minimum of 150 gives True.
    ''' </summary>
    Private Shared Function MeetsProcessMinimumBalance(edr As DataRow, cdp As ClientDelinquencyProcess) As Boolean

        Const MethodName As String = "Delinquency.Run Delinquency Process"

        ' Log the method name and start the timer
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), MethodName, {edr, cdp}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try
            Return xNullFunctions.decNull(edr("DelinquentAmount"), 0, True, Nothing) >= cdp.MinimumBalance
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw

        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, MethodName)

        End Try

    End Function
    ''' <summary>
    ''' Decides whether an existing delinquency goes on to further processing, judged by the stage
    ''' named in the row's LastStageID. It returns True when that stage is not in the process, or
    ''' when the stage has none of AdvanceIf, RepeatIf or NoActionIf set. The repeat outcome is
    ''' passed back through bIsRepeating, and edr may be changed in place.
    ''' </summary>
    Private Function ProcessThisExistingDelinquency(ByRef edr As DataRow, cdp As ClientDelinquencyProcess, ds As DataSet, UnitAccountID As Integer, ExistingDelinquencyID As Integer, arPCs As ArrayList, ByRef bIsRepeating As Boolean) As Boolean

        Const MethodName As String = "Delinquency.Run Delinquency Process"

        ' Log the method name and start the timer
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), MethodName, {edr, cdp, ds, UnitAccountID, ExistingDelinquencyID, arPCs, bIsRepeating}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try
            ' see if they are doing a no action or repeat
            ProcessThisExistingDelinquency = True
            ' Resetting the flag here means a caller that reuses its variable never sees a repeat
            ' left over from an earlier row.
            bIsRepeating = False

            'get last stage - if exists in collection, works with structure, otherwise stops
            Try
                Dim LastStageID As Integer = CInt(xNullFunctions.iNull(edr("LastStageID"), 0, True))
                Dim NextStageID As Integer = CInt(xNullFunctions.iNull(edr("NextStageID"), 0, True))

                For Each de As DelinquencyStage In cdp.DelinquencyProcess.Stages
                    If de.StageID = LastStageID Then

                        Dim cTotBal As Decimal = 0
                        ' Chooses the balance to test. Calculation type 0 sums the open balances
                        ' of this delinquency and unit account, counting only posting codes found
                        ' in arPCs. TotalAmount sums every open balance of the unit account. Any
                        ' other type leaves the balance at 0.
                        Select Case de.AmountCalculationType
                            Case 0
                                For Each drow As DataRow In ds.Tables("OpenBalances").Select("DelinquencyID = " & xNullFunctions.iNull(ExistingDelinquencyID, 1, True) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1, True))
                                    If arPCs.Contains(xNullFunctions.iNull(drow("PostingCodeID"), 0, True)) Then
                                        cTotBal += xNullFunctions.decNull(drow("Balance"), 0, True, Nothing)
                                    End If
                                Next    'all open balances for this tenant
                            Case DelinquencyAmountCalculationTypes.TotalAmount
                                For Each drow As DataRow In ds.Tables("OpenBalances").Select("UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1, True))
                                    cTotBal += xNullFunctions.decNull(drow("Balance"), 0, True, Nothing)
                                Next    'all open balances for this tenant
                        End Select
                        Dim cAdvMin As Decimal = CDec(de.AdvanceMinimumAmount)
                        Dim cRepMin As Decimal = CDec(de.RepeatMinimumAmount)
                        Dim cNoActMin As Decimal = CDec(de.NoActionMinimumAmount)
                        ' Once any rule flag is on, the default flips to False, so the row is
                        ' skipped unless one of the branches below accepts it.
                        If de.AdvanceIf Or de.RepeatIf Or de.NoActionIf Then
                            ProcessThisExistingDelinquency = False
                            If de.AdvanceIf Then
                                If cAdvMin = -1 Then
                                    ' A minimum of -1 stands for this row's NextDuesAmount, with
                                    ' null read as 0. It is held locally for the
                                    ' comparisons below.
                                    cAdvMin = xNullFunctions.decNull(edr("NextDuesAmount"), 0, True, Nothing)
                                End If
                            End If
                            If de.RepeatIf Then
                                If cRepMin = -1 Then
                                    cRepMin = xNullFunctions.decNull(edr("NextDuesAmount"), 0, True, Nothing)
                                End If
                            End If
                            If de.NoActionIf Then
                                If cNoActMin = -1 Then
                                    cNoActMin = xNullFunctions.decNull(edr("NextDuesAmount"), 0, True, Nothing)
                                End If
                            End If
                        End If
                        ' The rules are tried in the order advance, repeat, no action, and the
                        ' first one that applies decides. Example: advance minimum 500, repeat
                        ' minimum -1 with NextDuesAmount 200, balance 300. Advance fails because
                        ' 300 < 500, repeat passes because 300 >= 200, so the row repeats its last
                        ' stage.
                        If de.AdvanceIf AndAlso cTotBal >= cAdvMin Then
                            ProcessThisExistingDelinquency = True   'advance if this exists
                            Exit For
                        ElseIf de.RepeatIf AndAlso cTotBal >= cRepMin Then
                            ' Pointing NextStageID at the last stage makes the row repeat its
                            ' current stage instead of moving on. The change is written into the
                            ' caller's DataRow.
                            edr("NextStageID") = edr("LastStageID")   'if repeat if true
                            ProcessThisExistingDelinquency = True
                            bIsRepeating = True
                            Exit For
                        ElseIf de.NoActionIf Then
                            ' Under no action, a balance below the no-action minimum is skipped.
                            ' For example, with a minimum of 100, a balance of 80 returns False
                            ' and a balance of 100 returns True.
                            If cNoActMin > cTotBal Then
                                ProcessThisExistingDelinquency = False
                                Exit For
                            Else
                                ProcessThisExistingDelinquency = True
                                Exit For
                            End If

                        End If
                    End If
                Next
            Catch ex As Exception
                ' The message box appears before the outer handler logs the fault. The exception
                ' is still rethrown, so the run stops here.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                'should never error here but can in new ar table control load
                Throw
            End Try 'on error
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw

        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, MethodName)

        End Try

    End Function
    ''' <summary>
    ''' Makes the same decision as ProcessThisExistingDelinquency, with two differences. Calculation
    ''' type 0 measures only this row's own DelinquentAmount instead of summing open balances by
    ''' posting code. A repeat is also not reported through a flag, so the caller can see it only in
    ''' the rewritten NextStageID.
    ''' </summary>
    Private Function ProcessThisExistingDelinquencyByCharge(ByRef edr As DataRow, cdp As ClientDelinquencyProcess, ds As DataSet, UnitAccountID As Integer, ExistingDelinquencyID As Integer) As Boolean

        Const MethodName As String = "Delinquency.Run Delinquency Process"

        ' Log the method name and start the timer
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), MethodName, {edr, cdp, ds, UnitAccountID, ExistingDelinquencyID}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try
            ProcessThisExistingDelinquencyByCharge = True
            'get last stage - if exists in collection, works with structure, otherwise stops
            Try
                Dim LastStageID As Integer = CInt(xNullFunctions.iNull(edr("LastStageID"), 0, True))
                Dim NextStageID As Integer = CInt(xNullFunctions.iNull(edr("NextStageID"), 0, True))
                For Each de As DelinquencyStage In cdp.DelinquencyProcess.Stages
                    If de.StageID = LastStageID Then

                        Dim cTotBal As Decimal = 0
                        Select Case de.AmountCalculationType
                            Case 0
                                'each amount
                                cTotBal = xNullFunctions.decNull(edr("DelinquentAmount"), 0, True, Nothing)
                            Case DelinquencyAmountCalculationTypes.TotalAmount
                                For Each drow As DataRow In ds.Tables("OpenBalances").Select("UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1, True))
                                    cTotBal += xNullFunctions.decNull(drow("Balance"), 0, True, Nothing)
                                Next    'all open balances for this tenant
                        End Select
                        Dim cAdvMin As Decimal = CDec(de.AdvanceMinimumAmount)
                        Dim cRepMin As Decimal = CDec(de.RepeatMinimumAmount)
                        Dim cNoActMin As Decimal = CDec(de.NoActionMinimumAmount)
                        If (de.AdvanceIf Or de.RepeatIf Or de.NoActionIf) Then
                            ProcessThisExistingDelinquencyByCharge = False
                            If de.AdvanceIf = True Or de.RepeatIf = True Or de.NoActionIf = True Then
                                ProcessThisExistingDelinquencyByCharge = False
                                If de.AdvanceIf Then
                                    If cAdvMin = -1 Then
                                        cAdvMin = xNullFunctions.decNull(edr("NextDuesAmount"), 0, True, Nothing)
                                    End If
                                End If
                                If de.RepeatIf Then
                                    If cRepMin = -1 Then
                                        cRepMin = xNullFunctions.decNull(edr("NextDuesAmount"), 0, True, Nothing)
                                    End If
                                End If
                                If de.NoActionIf Then
                                    If cNoActMin = -1 Then
                                        cNoActMin = xNullFunctions.decNull(edr("NextDuesAmount"), 0, True, Nothing)
                                    End If
                                End If
                            End If
                        End If
                        ' If a flag is set but the advance and repeat thresholds both fail and
                        ' NoActionIf is off, the False assigned above stands and the charge is not
                        ' processed.
                        If de.AdvanceIf AndAlso cTotBal >= cAdvMin Then
                            ProcessThisExistingDelinquencyByCharge = True   'advance if this exists
                            Exit For
                        ElseIf de.RepeatIf AndAlso cTotBal >= cRepMin Then
                            ' The caller's row now points NextStageID at the last stage, so that
                            ' stage is repeated rather than advanced.
                            edr("NextStageID") = edr("LastStageID")   'if repeat if true
                            ProcessThisExistingDelinquencyByCharge = True
                            Exit For
                        ElseIf de.NoActionIf Then
                            If cNoActMin > cTotBal Then
                                ProcessThisExistingDelinquencyByCharge = False
                                Exit For
                            Else
                                ProcessThisExistingDelinquencyByCharge = True
                                Exit For
                            End If

                        End If
                    End If
                Next
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                'should never error here but can in new ar table control load
                Throw
            End Try 'on error


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw

        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, MethodName)

        End Try

    End Function
#End Region

End Class
