' Validates and posts a bank reconciliation from the form's check and deposit grids, interest and
' bank fee inputs. Postrecon first refuses to post unless the difference is zero, the required GL
' accounts are chosen and, for clients that force cost centers, the cost center data is complete.
' It then saves the reconciliation header through the SaveReconcilation stored procedure and uses
' the returned ID for every later step: interest and fee posting, marking ledger rows reconciled,
' the report, document copies and the alert. The form-level fields mCurDifference, mInterest,
' mBankFees, mARCCTotals and the account IDs are read here.
Imports ControlsLib
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmReconciliation
    Inherits Form


    ''' <summary>
    ''' Every validation failure or error shows a message and exits, so DialogResult is set to OK
    ''' only when all steps have succeeded.
    ''' </summary>
    Private Sub Postrecon()

        Try
            Dim mError As String = ""

            ' An unset cost center list becomes empty so the Count check below reports missing
            ' cost centers instead of throwing.
            If mARCCTotals Is Nothing Then mARCCTotals = New ArrayList
            ' Any nonzero difference blocks posting, e.g. a leftover difference of 0.01 stops here
            ' before anything is saved.
            If mCurDifference <> Decimal.Zero Then
                MsgBox("This account statement has not been properly reconciled.  The difference balance should be 0 if the data is correct." & vbCrLf &
                 "Please verify all input before continuing.", MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If

            ' Tracks whether anything will be posted: a ticked row in either grid, nonzero
            ' interest or positive bank fees.
            Dim bReconCount As Boolean = False

            ' Column 0 of each grid holds the reconcile tick box.
            For Each r1 As DataGridViewRow In dgChecks.AllRows
                If CBool(dgChecks.GetCellValue(r1, 0)) Then bReconCount = True
            Next
            For Each r1 As DataGridViewRow In dgDeposits.AllRows
                If CBool(dgDeposits.GetCellValue(r1, 0)) Then bReconCount = True
            Next

            Dim lngInterestGLAccountID As Integer = 0
            Dim lngBankFeeGLAccountID As Integer = 0

            ' Interest uses a not-zero test, so negative interest is also posted, while bank fees
            ' below are posted only when greater than zero.
            If mInterest <> Decimal.Zero Then
                If cmbInterestGLAccount.SelectedItem Is Nothing Then
                    MsgBox("You must select a GL account for posting of bank interest.", MsgBoxStyle.Information, gBrandName)
                    Exit Sub
                Else
                    ' A combo item with ID -1 counts as no selection.
                    If DirectCast(cmbInterestGLAccount.SelectedItem, ComboObj).ID = -1 Then
                        MsgBox("You must select a GL account for posting of bank interest.", MsgBoxStyle.Information, gBrandName)
                        Exit Sub
                    End If

                    lngInterestGLAccountID = DirectCast(cmbInterestGLAccount.SelectedItem, ComboObj).ID

                    'check CC requirement for client
                    If SharedObjects.Globals.CCSettings.ForceCostCenters(mClientID) Then
                        ' The cost center split must exist and sum exactly to the interest, e.g.
                        ' interest 12.50 split as 10.00 + 2.00 = 12.00 is rejected.
                        If mARCCTotals.Count = 0 Then
                            MsgBox("The current client requires the use of Cost Centers for all transactions, the interest amount does not have Cost Centers specified.  Please click the 'Cost Center Split' button and make appropriate adjustments.", MsgBoxStyle.Information, gBrandName)
                            Exit Sub
                        End If
                        Dim mTotal As Decimal = 0D
                        For Each mCC As CCTotal In mARCCTotals
                            mTotal += mCC.Amount
                        Next
                        If mTotal <> mInterest Then
                            MsgBox("The total amount of interest applied to Cost Centers does not equal the amount of interest specified.  Please click the 'Cost Center Split' button and make appropriate adjustments.", MsgBoxStyle.Information, gBrandName)
                            Exit Sub
                        End If
                    End If
                End If
                bReconCount = True
            End If

            ' Zero or negative fees skip both the checks and the fee posting.
            If mBankFees > Decimal.Zero Then
                If cmbBankFeeGLAccount.SelectedItem Is Nothing Then
                    MsgBox("You must select a GL account for posting of bank fees.", MsgBoxStyle.Information, gBrandName)
                    Exit Sub
                Else
                    If DirectCast(cmbBankFeeGLAccount.SelectedItem, ComboObj).ID = -1 Then
                        MsgBox("You must select a GL account for posting of bank fees.", MsgBoxStyle.Information, gBrandName)
                        Exit Sub
                    End If

                    lngBankFeeGLAccountID = DirectCast(cmbBankFeeGLAccount.SelectedItem, ComboObj). _
                      ID
                    ' Bank fees take one cost center from a combo instead of a split, and any ID
                    ' of zero or less is rejected.
                    If SharedObjects.Globals.CCSettings.ForceCostCenters(mClientID) Then
                        If cmbBankFeeCC.SelectedItem Is Nothing Then
                            MsgBox("The current client requires the use of Cost Centers for all transactions, a Cost Center for bank fees has not been specified.", MsgBoxStyle.Information, gBrandName)
                            Exit Sub
                        End If
                        If DirectCast(cmbBankFeeCC.SelectedItem, ComboObj).ID <= 0 Then
                            MsgBox("The current client requires the use of Cost Centers for all transactions, a Cost Center for bank fees has not been specified.", MsgBoxStyle.Information, gBrandName)
                            Exit Sub
                        End If
                    End If
                End If
                bReconCount = True
            End If

            ' An empty reconciliation still saves a reconciliation record if the user answers Yes.
            If Not bReconCount Then
                If MsgBox("You have not marked any items to reconcile or entered any bank fees or interest transactions.  Do you wish to proceed with this 'empty' reconciliation?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' DoEvents lets the wait cursor appear before the database work, and the Finally block
            ' restores the cursor on every exit path.
            Cursor.Current = Cursors.WaitCursor
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            ' POST the reconciliation date

            Dim alParms As New ArrayList
            ' The interest and fee GL IDs stay 0 when those amounts are not posted.
            Dim sp1 As OleDb.OleDbParameter
            sp1 = New OleDb.OleDbParameter
            sp1.OleDbType = OleDb.OleDbType.Integer
            sp1.ParameterName = "@BankID"
            sp1.Value = mBankID
            alParms.Add(sp1)
            sp1 = New OleDb.OleDbParameter
            sp1.OleDbType = OleDb.OleDbType.Integer
            sp1.ParameterName = "@AccountID"
            sp1.Value = mAccountID
            alParms.Add(sp1)
            sp1 = New OleDb.OleDbParameter
            sp1.OleDbType = OleDb.OleDbType.Integer
            sp1.ParameterName = "@ClientID"
            sp1.Value = mClientID
            alParms.Add(sp1)
            sp1 = New OleDb.OleDbParameter
            sp1.OleDbType = OleDb.OleDbType.Date
            sp1.ParameterName = "@ReconciliationDate"
            sp1.Value = dtpStatementDate.Value
            alParms.Add(sp1)
            sp1 = New OleDb.OleDbParameter
            sp1.OleDbType = OleDb.OleDbType.Integer
            sp1.ParameterName = "@InterestGLAccountID"
            sp1.Value = lngInterestGLAccountID
            alParms.Add(sp1)
            sp1 = New OleDb.OleDbParameter
            sp1.OleDbType = OleDb.OleDbType.Integer
            sp1.ParameterName = "@BankFeeGLAccountID"
            sp1.Value = lngBankFeeGLAccountID
            alParms.Add(sp1)
            sp1 = New OleDb.OleDbParameter
            sp1.OleDbType = OleDb.OleDbType.Integer
            sp1.ParameterName = "@UserID"
            sp1.Value = gUsr.RefID
            alParms.Add(sp1)
            sp1 = New OleDb.OleDbParameter
            sp1.OleDbType = OleDb.OleDbType.Integer
            ' The output @ReconciledID is read back as the last array element, so it must remain
            ' the final parameter added.
            sp1.ParameterName = "@ReconciledID"
            sp1.Direction = ParameterDirection.Output
            alParms.Add(sp1)


            Dim YN As Integer = 0

            Dim sp As OleDb.OleDbParameter() = DirectCast(alParms.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
            If Not DT.ExecuteSP("SaveReconcilation", sp, mError) Then
                MsgBox(mError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            Else
                ' YN holds the new reconciliation ID, and a null output becomes 0.
                YN = xNullFunctions.iNull(sp(sp.Length - 1).Value, 0, True)
            End If

            If mInterest <> Decimal.Zero Then
                ' Interest and fee posting run after SaveReconcilation has already saved the
                ' header, so a failure here exits with that record in place.
                If Not ProcessInterest(YN, mError) Then
                    MsgBox(mError, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
            End If
            If mBankFees > Decimal.Zero Then
                If Not ProcessBankFee(YN, mError) Then
                    MsgBox(mError, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
            End If

            ' All ledger updates are collected first and sent together through ExecuteMultiple.
            Dim mSQL As New ArrayList
            For Each r As DataGridViewRow In dgChecks.AllRows
                If CBool(dgChecks.GetCellValue(r, 0)) Then
                    ' A check row can carry several GLIDs, and each is stamped with YN. The
                    ' AutoRecItems update repeats for each GLID, so the last GLID in the list is
                    ' the one left on the auto-rec item.
                    For Each aGLID As Integer In DirectCast(r.Tag, ReconciliationItem).GLIDS
                        mSQL.Add("UPDATE GeneralLedger SET Reconciled = 1,ReconciledID = " & YN & ",LastModified = GetDate(),ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE GLID = " & xNullFunctions.iNull(aGLID, 1, True))
                        If DirectCast(r.Tag, ReconciliationItem).AutoRecItemID <> 0 Then
                            mSQL.Add("UPDATE AutoRecItems SET Reconciled = 1, GLID = " & xNullFunctions.iNull(aGLID, 1, True) & ", LastModified = GetDate(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE AutoRecItemID = " & xNullFunctions.iNull(DirectCast(r.Tag, ReconciliationItem).AutoRecItemID, 1, True))
                        End If
                    Next
                End If
            Next
            For Each r As DataGridViewRow In dgDeposits.AllRows
                If CBool(dgDeposits.GetCellValue(r, 0)) Then
                    ' Deposit rows are tagged either with a single item, where only its first GLID
                    ' is used, or with a deposit slip whose items are each marked.
                    If TypeOf r.Tag Is ReconciliationItem Then
                        mSQL.Add("UPDATE GeneralLedger SET Reconciled = 1,ReconciledID = " & YN & ",LastModified = GetDate(),ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE GLID = " & xNullFunctions.iNull(DirectCast(r.Tag, ReconciliationItem).GLIDS(0), 1, True))
                        If DirectCast(r.Tag, ReconciliationItem).AutoRecItemID <> 0 Then
                            mSQL.Add("UPDATE AutoRecItems SET Reconciled = 1, GLID = " & xNullFunctions.iNull(DirectCast(r.Tag, ReconciliationItem).GLIDS(0), 1, True) & ", LastModified = GetDate(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE AutoRecItemID = " & xNullFunctions.iNull(DirectCast(r.Tag, ReconciliationItem).AutoRecItemID, 1, True))
                        End If
                    ElseIf TypeOf r.Tag Is ReconciliationDepositSlip Then
                        For Each mRecItem As ReconciliationItem In DirectCast(r.Tag, ReconciliationDepositSlip).ReconciliationItems
                            mSQL.Add("UPDATE GeneralLedger SET Reconciled = 1,ReconciledID = " & YN & ", LastModified = GetDate(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE GLID = " & xNullFunctions.iNull(mRecItem.GLIDS(0), 1, True))
                            ' For a slip, the auto-rec item ID comes from the slip itself, and it
                            ' is updated once per item in the slip.
                            If DirectCast(r.Tag, ReconciliationDepositSlip).AutoRecItemID <> 0 Then
                                mSQL.Add("UPDATE AutoRecItems SET Reconciled = 1, GLID = " & xNullFunctions.iNull(mRecItem.GLIDS(0), 1, True) & ", LastModified = GetDate(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE AutoRecItemID = " & xNullFunctions.iNull(DirectCast(r.Tag, ReconciliationDepositSlip).AutoRecItemID, 1, True))
                            End If
                        Next
                    End If
                End If
            Next

            ' A failure here shows the message and stops. The report, documents and alert do not run.
            If Not DT.ExecuteMultiple(mSQL, mError) Then
                MsgBox(mError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If

            ' Run the reconciliation report:
            Dim paramReportID As Integer = 0
            Dim alDocs As New ArrayList
            ' The report call returns the report ID used by the alert and the list of document
            ' item IDs used for attaching documents.
            If Not RunReconiliationReport(YN, paramReportID, alDocs, mAccountID, mError) Then
                MsgBox(mError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If

            ' add the report to the document
            If mDocuments.Count > 0 AndAlso alDocs.Count > 0 Then
                For Each alDOCIDs As Integer In alDocs
                    For Each doc As Document In mDocuments
                        doc.ID = 0
                        doc.CreatedBy = gUsr.RefID
                        doc.ItemID = alDOCIDs
                        ' A failed document save is only logged, and the loops continue, so
                        ' posting still completes.
                        If Not doc.Save(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), mError) Then
                            'log error
                            Dim err1 As New ErrorReporting.Functions
                            err1.LogError(AlmeVo.Enums.ObjectTypes.LetterHeadDocument, alDOCIDs, mError, "", "Saving Document for Bank Reconciliation Report", gUsr.RefID)
                        End If
                    Next
                Next
            End If

            ' The alert ties back to this reconciliation through SourceID and to the generated
            ' report through SourceReportID.
            Dim alert As Alerts.Alert = New Alerts.Alert()
            alert.AlertDate = DateTime.Now
            alert.AlertEventType = Enums.AlertEventTypes.Reconciliation
            alert.AlertText = "An account reconciliation has been performed for " & mClientName & " - " & mBankSummaryLine
            alert.SourceID = YN
            alert.SourceReportID = paramReportID
            alert.SourceType = Enums.AlertSourceTypes.Caliber
            Globals.AlertEngine.ProcessAlert(alert, False)

            Cursor.Current = Cursors.Default
            Me.Cursor = Cursors.Default
            Application.DoEvents()
            ' Setting DialogResult closes a modally shown form and reports success to the caller.
            DialogResult = DialogResult.OK

        Catch ex As Exception
            ' An exception shows its message and leaves DialogResult unset, while earlier database
            ' steps that already ran are not reversed here.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        Finally
            Cursor.Current = Cursors.Default
            Me.Cursor = Cursors.Default
        End Try

    End Sub
End Class
