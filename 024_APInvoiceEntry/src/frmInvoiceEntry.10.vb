' Loads a client's payment workflow definition and board advanced options through two stored
' procedures, and applies that definition to the invoice form's approval controls. Once a
' background client selection finishes, the completion handler reloads combo rows, sets the
' ready-to-pay check box's AutoCheck from the selected client's workflow, re-enables the line-item
' grid and sets mThreadComplete. SetAPWorkflow reads the definition's flags together with the form
' state in curBasis, curInvoice and gUsr. Every method reports entry, faults and elapsed
' milliseconds to MethodTimeLogger under "AP.New Invoice Entry", and rethrows any exception that
' reaches its outer handler.
Imports System.ComponentModel
Imports System.Reflection
Imports CaliberData
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects.Globals
Imports LoggingService

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Leaves c.PaymentWorkflowDef set on every normal return. It is the first row from
    ''' LoadPaymentWorkflowDefinition, or a fresh default when no row comes back. BoardAdvOptions is
    ''' then filled from LoadBoardAdvancedOptions. The workflow query uses c.ClientID, while the
    ''' fallback and the board options query use iClientID.
    ''' </summary>
    Private Sub LoadPaymentWorkflowDefinitionLocal(ByVal ldt As Data, ByRef c As Common_Objects.Client, ByVal iClientID As Integer, Optional InvoiceID As Integer = 0)


        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()

        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {ldt, c, iClientID, InvoiceID}, False)

        Try

            Dim ds As New DataSet
            Dim tList As String = ""
            ' Cleared first so the Is Nothing test below can tell whether the query produced a
            ' row, instead of seeing a definition left over from an earlier call.
            c.PaymentWorkflowDef = Nothing

            Dim strSQL As String = ""
            ' The client and invoice IDs, the latter 0 by default, pass through
            ' xNullFunctions.iNull and are concatenated into the EXEC text as its two arguments.
            strSQL = "EXEC LoadPaymentWorkflowDefinition " & xNullFunctions.iNull(c.ClientID, 1, True) & ", " & xNullFunctions.iNull(InvoiceID, 1, True)

            ' The rows are read only when SelectFill returns True; on False the definition stays
            ' Nothing and the fallback below supplies it.
            If ldt.SelectFill(strSQL, "WF", ds, tList) = True Then
                For Each dRow As DataRow In ds.Tables("WF").Rows
                    c.PaymentWorkflowDef = New Common_Objects.PaymentWorkflowDefinition(dRow)
                    ' Only the first returned row is used; any further rows are ignored.
                    Exit For
                Next
            End If

            ' This guarantees a non-Nothing definition, which the BoardAdvOptions assignment below
            ' relies on without a null check.
            If c.PaymentWorkflowDef Is Nothing Then
                c.PaymentWorkflowDef = New Common_Objects.PaymentWorkflowDefinition
                c.PaymentWorkflowDef.ClientID = iClientID
            End If

            ' The same DataSet is reused; the results go into a separate "BA" table, so the "WF"
            ' table already read is not touched.
            strSQL = "EXEC LoadBoardAdvancedOptions " & xNullFunctions.iNull(iClientID, 1, True)
            If ldt.SelectFill(strSQL, "BA", ds, tList) = True Then
                ' Each row replaces BoardAdvOptions, so with several rows the last one wins. With
                ' no rows this loop leaves the property as it was.
                For Each dRow As DataRow In ds.Tables("BA").Rows
                    c.PaymentWorkflowDef.BoardAdvOptions = New Common_Objects.BoardAdvancedOptions(dRow)
                Next
            End If

        Catch ex As Exception
            ' The fault is logged and the exception is rethrown unchanged; Finally still records
            ' the elapsed time on both paths.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Completion handler for the client-selection background worker. A cancelled run skips
    ''' LoadComboRows but still resets AutoCheck, enables the grid and sets the completion flag.
    ''' </summary>
    Private Sub SelectClientThreadedComplete(ByVal sender As Object, e As RunWorkerCompletedEventArgs)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)

        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try

            If Not e.Cancelled Then
                LoadComboRows(sender, False)
            End If

            Try
                ' Reset to False first, so an empty selection, or a failure in the test below,
                ' leaves AutoCheck off rather than carrying over the previous client's setting.
                chkReadyToPay.AutoCheck = False
                ' DirectCast throws if the selected item is not an InvoiceClient, and a Nothing
                ' PaymentWorkflowDef throws on .AutoCheck. The inner Catch logs either case as a
                ' warning without rethrowing.
                If cboClients.SelectedItem IsNot Nothing AndAlso DirectCast(cboClients.SelectedItem, InvoiceClient).PaymentWorkflowDef.AutoCheck Then
                    chkReadyToPay.AutoCheck = True
                End If
            Catch ex As Exception
                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod.Name, False).Warning(ex, ex.Message)
            End Try

            ' Reached only if LoadComboRows did not throw; on an exception the outer handler
            ' rethrows, leaving the grid unchanged here and mThreadComplete not set.
            SetControlEnable_THREADSAFE(dgILIS, True)
            mThreadComplete = True

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Each group of control updates sits in its own Try, so one failing group is logged and the
    ''' rest still run. itemCount tags the log line with the failing group: 1000 received, 1001
    ''' validated, 1002 post to GL, 1003 enable states, 1004 AP, 1005 manager, 1006 board, 1007
    ''' ready/rejected, 1008 override, 1009 ready-to-pay check.
    ''' </summary>
    Private Sub SetAPWorkflow(ByVal pwfd As Common_Objects.PaymentWorkflowDefinition)

        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {pwfd}, False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim itemCount As Integer = 1000
            Try
                With pwfd

                    Try
                        ' Only clears the box when the step is off; it never checks it.
                        If Not .Received Then
                            SetCheckBoxValue_THREADSAFE(chkReceived, False)
                        End If
                    Catch ex As Exception
                        AddItemToLog(Date.Now & " " & itemCount.ToString & " - " & ex.Message & ControlChars.NewLine & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    itemCount += 1

                    Try
                        If Not .Validated Then
                            SetCheckBoxValue_THREADSAFE(chkValidated, False)
                        End If
                    Catch ex As Exception
                        AddItemToLog(Date.Now & " " & itemCount.ToString & " - " & ex.Message & ControlChars.NewLine & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try
                    itemCount += 1

                    Try
                        ' Outside the accrual basis the post-to-GL box is always cleared, whatever
                        ' the workflow says.
                        If curBasis <> AccountingBasis.Accrual Then
                            SetCheckBoxValue_THREADSAFE(chkPostToGL, False)
                        End If
                    Catch ex As Exception
                        AddItemToLog(Date.Now & " " & itemCount.ToString & " - " & ex.Message & ControlChars.NewLine & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try
                    itemCount += 1

                    Try

                        ' From here each step's check box is enabled when the step is in the
                        ' workflow and its Comp flag is not set. Its date picker is enabled when
                        ' the step applies and the box is checked. The boxes cleared above are
                        ' read here, so that clearing must run first.
                        SetControlEnable_THREADSAFE(chkReceived, .Received)
                        SetControlEnable_THREADSAFE(dtpReceived, .Received)

                        SetControlEnable_THREADSAFE(chkValidated, .Validated And Not .ValidatedComp)
                        SetControlEnable_THREADSAFE(dtpValidated, .Validated And GetCheckBoxValue_THREADSAFE(chkValidated))

                        SetControlEnable_THREADSAFE(chkOnHold, .OnHold)
                        SetControlEnable_THREADSAFE(dtpOnHold, .OnHold And GetCheckBoxValue_THREADSAFE(chkOnHold))

                        SetControlEnable_THREADSAFE(chkPostToGL, .PostedToGL And Not .PostedToGLComp)
                        ' Copies the definition's post-to-GL auto-check flag into the form field;
                        ' within this file it is only assigned here.
                        mAutoCheckPostToGL = .AutoCheckPostToGL
                        SetControlEnable_THREADSAFE(dtpPostingDate, .PostedToGL And GetCheckBoxValue_THREADSAFE(chkPostToGL))
                    Catch ex As Exception
                        AddItemToLog(Date.Now & " " & itemCount.ToString & " - " & ex.Message & ControlChars.NewLine & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    itemCount += 1

                    Try
                        ' A count of 1 uses the check box and date picker directly. Above 1, both
                        ' are disabled and a button with a progress tooltip is shown instead, e.g.
                        ' APApprovals 1 and APApprovedNum 3 give "1 of 3 required AP approvals
                        ' have been obtained." At 0 or below, neither branch runs and the controls
                        ' keep their state.
                        If .APApprovedNum = 1 Then
                            SetControlEnable_THREADSAFE(chkAPApproved, .APApproved And Not .APApprovedComp)
                            SetControlEnable_THREADSAFE(dtpAPApproved, .APApproved And GetCheckBoxValue_THREADSAFE(chkAPApproved))
                            SetControlVisible_THREADSAFE(btnAPApproved, False)
                        ElseIf .APApprovedNum > 1 Then
                            SetControlEnable_THREADSAFE(chkAPApproved, False)
                            SetControlEnable_THREADSAFE(dtpAPApproved, False)
                            SetControlVisible_THREADSAFE(btnAPApproved, True)
                            SetToolTipText_THREADSAFE(ToolTip1, btnAPApproved, CStr(.APApprovals) & " of " & CStr(.APApprovedNum) & " required AP approvals have been obtained.")
                        End If
                    Catch ex As Exception
                        AddItemToLog(Date.Now & " " & itemCount.ToString & " - " & ex.Message & ControlChars.NewLine & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    itemCount += 1

                    Try
                        ' The same single-versus-multiple approval rule as the AP group, applied
                        ' to the manager controls and tooltip.
                        If .MgrApprovedNum = 1 Then
                            SetControlEnable_THREADSAFE(chkMgrApproved, .MgrApproved And Not .MgrApprovedComp)
                            SetControlEnable_THREADSAFE(dtpMgrApproved, .MgrApproved And GetCheckBoxValue_THREADSAFE(chkMgrApproved))
                            SetControlVisible_THREADSAFE(btnMgrApproved, False)
                        ElseIf .MgrApprovedNum > 1 Then
                            SetControlEnable_THREADSAFE(chkMgrApproved, False)
                            SetControlEnable_THREADSAFE(dtpMgrApproved, False)
                            SetControlVisible_THREADSAFE(btnMgrApproved, True)
                            SetToolTipText_THREADSAFE(ToolTip1, btnMgrApproved, CStr(.MgrApprovals) & " of " & CStr(.MgrApprovedNum) & " required Manager approvals have been obtained.")
                        End If
                    Catch ex As Exception
                        AddItemToLog(Date.Now & " " & itemCount.ToString & " - " & ex.Message & ControlChars.NewLine & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    itemCount += 1

                    Try
                        ' The same rule again for board approval; BoardApprovals and
                        ' BoardApprovedNum also decide the ready-to-pay check further down.
                        If .BoardApprovedNum = 1 Then
                            SetControlEnable_THREADSAFE(chkBoardApproved, .BoardApproved And Not .BoardApprovedComp)
                            SetControlEnable_THREADSAFE(dtpBoardApproved, .BoardApproved And GetCheckBoxValue_THREADSAFE(chkBoardApproved))
                            SetControlVisible_THREADSAFE(btnBoardApproved, False)
                        ElseIf .BoardApprovedNum > 1 Then
                            SetControlEnable_THREADSAFE(chkBoardApproved, False)
                            SetControlEnable_THREADSAFE(dtpBoardApproved, False)
                            SetControlVisible_THREADSAFE(btnBoardApproved, True)
                            SetToolTipText_THREADSAFE(ToolTip1, btnBoardApproved, CStr(.BoardApprovals) & " of " & CStr(.BoardApprovedNum) & " required Board approvals have been obtained.")
                        End If
                    Catch ex As Exception
                        AddItemToLog(Date.Now & " " & itemCount.ToString & " - " & ex.Message & ControlChars.NewLine & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try
                    itemCount += 1

                    Try
                        ' Ready to pay stays editable until its Comp flag is set; rejection
                        ' follows the same enable pattern as the other steps but has no Comp flag.
                        SetControlEnable_THREADSAFE(chkReadyToPay, Not .ReadyToPayComp)
                        SetControlEnable_THREADSAFE(chkRejected, .Rejected)
                        SetControlEnable_THREADSAFE(dtpRejected, .Rejected And GetCheckBoxValue_THREADSAFE(chkRejected))
                    Catch ex As Exception
                        AddItemToLog(Date.Now & " " & itemCount.ToString & " - " & ex.Message & ControlChars.NewLine & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try
                    itemCount += 1

                    Try
                        ' The board override picture shows when the workflow allows overrides and
                        ' the invoice is new, i.e. InvoiceID 0. For a saved invoice it shows only
                        ' when gUsr passes the Administrator role check.
                        If pwfd.AllowBoardApprovedOverride Then
                            If curInvoice.InvoiceID = 0 Then
                                SetControlVisible_THREADSAFE(pbBoardOverride, True)
                            Else

                                If gUsr.CheckRoleProperty("Administrator", True) Then
                                    SetControlVisible_THREADSAFE(pbBoardOverride, True)
                                Else
                                    SetControlVisible_THREADSAFE(pbBoardOverride, False)
                                End If
                            End If
                        Else
                            SetControlVisible_THREADSAFE(pbBoardOverride, False)
                        End If
                    Catch ex As Exception
                        AddItemToLog(Date.Now & " " & itemCount.ToString & " - " & ex.Message & ControlChars.NewLine & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try
                    itemCount += 1

                    Try
                        ' Unchecks ready to pay when board approval is not satisfied. With a
                        ' single approver this happens when an enabled override exists and the
                        ' board box is unchecked. With several, it happens when obtained approvals
                        ' are below the required count, e.g. 1 of 2.
                        If GetCheckBoxValue_THREADSAFE(chkReadyToPay) Then
                            If .BoardApprovedNum = 1 Then
                                If curInvoice.BoardApprovalOverride IsNot Nothing AndAlso curInvoice.BoardApprovalOverride.IsEnabled _
                                        AndAlso Not GetCheckBoxValue_THREADSAFE(chkBoardApproved) Then
                                    SetCheckBoxValue_THREADSAFE(chkReadyToPay, False)
                                End If
                            ElseIf .BoardApprovedNum > 1 Then
                                If .BoardApprovals < .BoardApprovedNum Then
                                    SetCheckBoxValue_THREADSAFE(chkReadyToPay, False)
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        AddItemToLog(Date.Now & " " & itemCount.ToString & " - " & ex.Message & ControlChars.NewLine & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try
                    itemCount += 1

                End With
            Catch ex As Exception
                AddItemToLog(Date.Now & " " & itemCount.ToString & " - " & ex.Message & ControlChars.NewLine & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same enter, fault and elapsed-time logging wrapper as the other methods; any
    ''' exception is logged and rethrown to the caller, here SelectClientThreadedComplete.
    ''' </summary>
    Private Sub LoadComboRows(ByVal sender As Object, ByVal LoadThreaded As Boolean)

        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, LoadThreaded}, False)

        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

End Class
