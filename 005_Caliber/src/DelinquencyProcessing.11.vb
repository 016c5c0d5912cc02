' Part of the delinquency processing class. It looks up and caches manual reason IDs through a
' stored procedure, and it advances a delinquency to a new stage. Advancing records a stage action
' and then charges each of the stage's fees as an accounts receivable posting.
' AdvanceDelinquencyStage loads the client's posting codes once and finds the matching code for
' each fee. It then computes the fee amount, hands it to PostFee, and records a fee-charged
' action. All database work goes through the shared DT object, and every failure is reported
' through erMsg with a False result.
Imports CaliberData
Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects

Partial Public Class DelinquencyProcessing

    ''' <summary>
    ''' Returns the cached ID when it is nonzero. Otherwise it asks GetManualReasonID for the "Prior
    ''' Owner" reason, passing the current user's RefID. If the call fails the cache stays zero, so
    ''' the next call tries the lookup again.
    ''' </summary>
    Private Function GetPriorOwnerManualReasonID() As Integer
        ' An Integer used as a condition is True for any nonzero value, so only zero triggers the
        ' lookup.
        If mManualReasonID Then Return mManualReasonID

        Dim oParams As OleDb.OleDbParameter() = New ArrayList From
                                                {
                                                    BuildParam(OleDb.OleDbType.VarChar, "Prior Owner", "@ReasonStr", ParameterDirection.Input, 255),
                                                    BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
                                                    BuildParam(OleDb.OleDbType.Integer, 0, "@MRID", ParameterDirection.Output, 0)
                                                }.ToArray(GetType(OleDb.OleDbParameter))

        If DT.ExecuteSP("[GetManualReasonID]", oParams, "") Then
            ' The @MRID output parameter is built last, which is why it is read at index Length -
            ' 1.
            mManualReasonID = iNull(oParams(oParams.Length - 1).Value, 0, True)
        End If

        Return mManualReasonID
    End Function

    Private mSystemConfigurationManualReasonID As Integer

    ''' <summary>
    ''' Follows the same cache-or-lookup pattern as GetPriorOwnerManualReasonID, but uses its own
    ''' field and the "System Configuration" reason string.
    ''' </summary>
    Private Function GetSystemConfigurationManualReasonID() As Integer
        If mSystemConfigurationManualReasonID Then Return mSystemConfigurationManualReasonID

        Dim oParams As OleDb.OleDbParameter() = New ArrayList From
                                                {
                                                    BuildParam(OleDb.OleDbType.VarChar, "System Configuration", "@ReasonStr", ParameterDirection.Input, 255),
                                                    BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
                                                    BuildParam(OleDb.OleDbType.Integer, 0, "@MRID", ParameterDirection.Output, 0)
                                                }.ToArray(GetType(OleDb.OleDbParameter))

        If DT.ExecuteSP("[GetManualReasonID]", oParams, "") Then
            mSystemConfigurationManualReasonID = iNull(oParams(oParams.Length - 1).Value, 0, True)
        End If

        Return mSystemConfigurationManualReasonID
    End Function

    ''' <summary>
    ''' Stops at the first failure, setting erMsg and returning False. Actions already saved and
    ''' fees already posted before that point are not undone here. retDA is assigned only after the
    ''' stage action saves successfully.
    ''' </summary>
    Public Function AdvanceDelinquencyStage(ByRef del As Delinquency.Delinquency, arDelinquencyIDs As ArrayList, ds As DelinquencyStage, ByRef retDA As DelinquencyAction, dPostingDate As Date, dActionDate As Date, iTAcctID As Integer, iCostCenterID As Integer, ByRef erMsg As String) As Boolean
        Try
            Dim newCharges = New ArrayList()

            Dim pc As PostingCode = Nothing
            Dim dsPostingCodes = New DataSet()

            Dim arPostingIDs = New ArrayList()
            Dim sql = String.Empty

            ' Loads the client's posting codes once into table "PCS" so that each fee can be
            ' matched against it without another query.
            sql = "EXEC LoadPostingCodes " & iNull(del.ClientID, 1, True)

            If Not DT.SelectFill(sql, "PCS", dsPostingCodes, erMsg) Then Return False

            Dim da As New DelinquencyAction(arDelinquencyIDs, 0)

            da.Action = "Advanced to Stage: " & ds.StageName
            da.ActionDate = dActionDate
            da.ActionType = AlmeVo.Enums.DelinquencyActions.StageAdvanced
            da.SendLetter = ds.SendLetter
            da.SendToAllUnitAddressess1 = ds.SendToAllUnitAddressess
            da.CollateStatementsAndLetters1 = ds.CollateStatementsAndLetters
            da.MailingType = ds.MailingType
            da.OverrideMailMatrix = ds.OverrideMailMatrix
            da.SendStatement = ds.SendStatement
            da.IncludeCoupon = ds.IncludeCoupon
            da.StageID = ds.StageID
            da.TemplateID = ds.TemplateID
            da.TemplateName = ds.TemplateName

            ' New actions go in at index 0, so del.Actions keeps the newest entries first.
            del.Actions.Insert(0, da)

            If Not da.Save(erMsg, DT) Then Return False
            retDA = da

            Dim arBasis As AccountingBasis = AlmeVo.Enums.AccountingBasis.Accrual
            If Not DT.SelectScalarInteger("SELECT ARBasis FROM Clients WHERE ClientID = " & iNull(del.ClientID, 1, True), arBasis, erMsg) Then Return False

            For Each df As DelinquencyFee In ds.DelinquencyFees
                ' AssessFine is tested for every fee, so a stage with AssessFine off saves its
                ' stage action but charges nothing.
                If ds.AssessFine Then
                    pc = Nothing
                    Dim dra() As DataRow = dsPostingCodes.Tables("PCS").Select("PostingCodeID = " & iNull(df.PostingCodeID, 1, True))

                    ' Only the first matching row is used, which gives one posting code per fee.
                    For i As Integer = 0 To dra.Length - 1
                        Dim dr As DataRow = dra(i)
                        pc = New PostingCode(dr)
                        Exit For
                    Next

                    ' A fee with no matching posting code aborts the whole advance, even though
                    ' the stage action has already been saved.
                    If pc Is Nothing Then
                        erMsg = "Delinquency fees have not all been correctly linked to posting codes, please correct the client delinquency setup before running the delinquency process."
                        Return False
                    End If

                    Dim amt As Decimal = 0
                    amt = df.Amount
                    ' For a percentage fee, Amount is a rate applied to each charge balance, and
                    ' the total is rounded to cents. For example, balances of 100 and 50 at Amount
                    ' 10 give 15.00.
                    If df.Percentage Then
                        amt = 0
                        For Each dci As Delinquency.DelinquencyChargeItem In del.Charges
                            amt += dci.Balance * (df.Amount / 100)
                        Next
                        amt = Math.Round(amt, 2)
                    End If

                    ' When PercentageAmount is set, it replaces the amount computed above. The
                    ' result is that percentage of the balances, capped at Amount. For example,
                    ' balances of 200 and 100 at 5 percent give 15, and with Amount 10 the fee
                    ' becomes 10. This sum is kept in Single and is not rounded.
                    If df.PercentageAmount > 0 Then
                        Dim sAmt = 0.0F
                        For Each dci As Delinquency.DelinquencyChargeItem In del.Charges
                            sAmt = sAmt + CType(dci.Balance * (df.PercentageAmount / 100), Single)
                        Next

                        amt = CDec(If(sAmt > df.Amount, df.Amount, sAmt))
                    End If

                    ' A zero or negative amount posts nothing and leaves no fee action.
                    If amt > 0 Then
                        If Not PostFee(pc, GetClientARBasis(del.ClientID), amt, del.ClientID, dPostingDate, iTAcctID, del.UnitAccountID, iCostCenterID, 0, del.GroupID, df.FeeTypeName, erMsg) Then Return False

                        Dim daf As New DelinquencyAction(arDelinquencyIDs, 0)

                        daf.Action = "Charged " & FormatCurrency(amt, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & " " & df.FeeTypeName
                        daf.ActionDate = dActionDate
                        daf.TemplateID = ds.TemplateID
                        ' FeeAmount stores the configured df.Amount, while the action text shows
                        ' the computed amt.
                        daf.FeeAmount = df.Amount
                        daf.ActionType = DelinquencyActions.FeeCharged

                        If Not daf.Save(erMsg, DT) Then Return False
                        ' Unlike the stage action, a fee action is added to del.Actions only after
                        ' it saves.
                        del.Actions.Insert(0, daf)
                    End If
                End If
            Next
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Builds one AR transaction for the fee, wraps it in a TransactionProcess, and posts it with
    ''' PostAR. Any error message from the lookups or the posting comes back through erMsg.
    ''' </summary>
    Private Function PostFee(ByVal pc As PostingCode, ByVal arB As AccountingBasis, ByVal amount As Decimal, ByVal ClientID As Integer, ByVal PostingDate As Date, ByVal TacctID As Integer, ByVal CurUnitAccountID As Integer, ByVal CostCenterID As Integer, ByVal iBatchID As Integer, ByVal GroupID As Integer, ByVal FeeDesc As String, ByRef erMsg As String) As Boolean
        Try

            ' A TacctID of zero or less is replaced by the client's default transaction account.
            ' Because TacctID is passed ByVal, the replacement only affects this call.
            If TacctID <= 0 Then
                Dim oParams As OleDb.OleDbParameter() = New ArrayList From
            {
                BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0)
            }.ToArray(GetType(OleDb.OleDbParameter))

                If Not DT.ExecuteSPScalarInteger("[GetDefaultTransAccountIDForClient]", oParams, TacctID, erMsg) Then Return False
            End If

            If pc Is Nothing Then
                erMsg = "There is no posting code configured for this fee type: " & FeeDesc
                Return False
            End If

            Dim art As New ARTransaction
            ' Description precedence is FeeDesc when it is non-empty, then the line item
            ' description, then the posting code text.
            Dim desc As String = IIf(pc.LineItemDescription = "", pc.PostingCode, pc.LineItemDescription)

            If FeeDesc <> "" Then
                desc = FeeDesc
            End If

            With art
                .ARBasis = arB
                .Amount = amount
                .BatchID = iBatchID
                .ClientID = ClientID
                .PostingCode = pc
                .PostingCodeID = pc.ID
                .Description = desc
                .PostingDate = PostingDate.ToShortDateString
                .Source = TransactionSources.File
                .SplitLinkID = 0
                .TAcctID = TacctID
                .UnitAccountID = CurUnitAccountID
                .PaymentType = -1
                .CostCenterID = CostCenterID
                .GroupID = GroupID
            End With

            ' The process is created with the posting code's cost center for this group.
            Dim tp As New TransactionProcess(pc.CostCenterIDByGroup(GroupID))

            With tp
                .Amount = art.Amount
                .ARTransactions.Add(art)
                .Description = art.Description
                .PostingCode = art.PostingCode(DT)
                .PostingDate = art.PostingDate
                .CostCenterID = CostCenterID
                .Source = GeneralLedgerEntry.GLSources.PostFlags
            End With

            ' PostAR performs the actual ledger posting, and its failure message is passed
            ' straight back to the caller.
            If Not tp.PostAR(DT, 0, erMsg, False) Then Return False

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function
End Class
