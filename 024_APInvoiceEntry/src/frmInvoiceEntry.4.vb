' Decides whether the action-comments box on the invoice entry form can be edited, loads an
' invoice by ID from the database, and checks which payment methods the payment combo lists.
' SetCommentsTextBoxSettings asks ShouldActionCommentsBeEnabled, which reads the pending workflow
' actions on curInvoice, and then sets the box's enabled state, read-only state and text from that
' one answer. Every method wraps its body in the same timing pattern: MethodTimeLogger.Enter on
' entry, Fault and a rethrow on an exception, and the stopwatch's elapsed milliseconds logged in
' Finally. The methods share the form's curInvoice, the DT data object and the cboPaymentMethods
' combo.
Imports DevExpress.XtraEditors.Controls
Imports Common_Objects
Imports System.Collections.Generic
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects
Imports APClasses
Imports Serilog

Imports LoggingService

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub SetCommentsTextBoxSettings()
        ' The MethodInfo is looked up by name with NonPublic and Instance flags and an empty
        ' parameter-type array, so renaming this method or adding a parameter changes what
        ' GetMethod finds for all three logger calls.
        MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("SetCommentsTextBoxSettings",
                                                                  Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                                                  Nothing, {}, Nothing), "AP.New Invoice Entry")

        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' The inner Try shows and logs any failure itself, so UI refresh errors do not reach the
        ' caller; the outer Catch only sees exceptions raised while that report is being made.
        Try
            Try

                'Enable/disable Comment field
                If curInvoice IsNot Nothing Then

                    ' Reached only when an invoice is loaded; with no invoice the box keeps
                    ' whatever state it already had.
                    Dim blnActionCommentsEnabled As Boolean = ShouldActionCommentsBeEnabled()
                    ' Enabled and read-only are both driven by the same flag, so the box is never
                    ' enabled yet read-only, or disabled yet writable.
                    SetControlEnable_THREADSAFE(txtActionComments, blnActionCommentsEnabled)
                    SetMLTextBoxReadOnly_THREADSAFE(txtActionComments, Not blnActionCommentsEnabled)

                    ' An editable box starts empty for a fresh comment; a locked box shows a
                    ' pointer to the Invoice Log instead of earlier comments.
                    If blnActionCommentsEnabled Then
                        SetMLTextBoxText_THREADSAFE(txtActionComments, "")
                    Else
                        SetMLTextBoxText_THREADSAFE(txtActionComments, "Previous comments can be viewed in the Invoice Log.")
                    End If
                End If

            Catch ex As Exception
                ' ex.ToString includes the stack trace, so the user sees the full exception text,
                ' not just the message that goes to the log.
                Common_Objects.Globals.MessageBox_THREADSAFE(Me,
                                                             ex.ToString, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me._logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).
                       Error(ex, ex.Message)
            End Try

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("SetCommentsTextBoxSettings",
                                                                      Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                                                      Nothing, {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("SetCommentsTextBoxSettings",
                                                                    Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                                                    Nothing, {}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True as soon as one pending workflow action on curInvoice is in the list below;
    ''' returns False when no invoice is loaded or when no action matches.
    ''' </summary>
    Private Function ShouldActionCommentsBeEnabled() As Boolean
        MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("ShouldActionCommentsBeEnabled",
                                                                  Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                                                  Nothing, {}, Nothing), "AP.New Invoice Entry")

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If curInvoice IsNot Nothing Then

                ' These are the workflow action types for which a comment can be entered.
                Dim ActionTypes As New List(Of WorkFlowActionTypes)
                ActionTypes.Add(WorkFlowActionTypes.VIEW_DOCS_SWITCH_GROUP)
                ActionTypes.Add(WorkFlowActionTypes.APPROVE_IMAGE_FROM_APPROVE_REJECT_SCREEN)
                ActionTypes.Add(WorkFlowActionTypes.REJECT_IMAGE_FROM_APPROVE_REJECT_SCREEN)
                ActionTypes.Add(WorkFlowActionTypes.APPROVE_PENDING_HOLD_IMAGE_FROM_APPROVE_REJECT_SCREEN)
                ActionTypes.Add(WorkFlowActionTypes.REJECT_FULL_FROM_APPROVE_REJECT_SCREEN)
                ActionTypes.Add(WorkFlowActionTypes.SET_FOR_RETURN)
                ActionTypes.Add(WorkFlowActionTypes.DELETE_IMAGE)
                ActionTypes.Add(WorkFlowActionTypes.PAY_IMAGE)
                ActionTypes.Add(WorkFlowActionTypes.PAY_IMAGE_OFFLINE)
                ActionTypes.Add(WorkFlowActionTypes.APPROVE_AS_NEW_FORM)

                ' NewWorkFlowActions may hold raw WorkFlowActionTypes values or WorkFlowAction
                ' objects, so each item is read as Object and reduced to an action type first.
                For Each tmpAct As Object In curInvoice?.NewWorkFlowActions
                    Dim tmpValue As Object = Nothing
                    If TypeOf tmpAct Is WorkFlowActionTypes Then
                        tmpValue = tmpAct
                    ElseIf TypeOf tmpAct Is WorkFlowAction Then
                        tmpValue = CType(tmpAct, WorkFlowAction).ActionType
                    End If

                    ' Items of any other type leave tmpValue as Nothing and are skipped. CInt
                    ' compares by the enum's underlying number; for example, a WorkFlowAction
                    ' whose ActionType is PAY_IMAGE gives tmpValue PAY_IMAGE, which is in the
                    ' list, so the method returns True at that item.
                    If tmpValue IsNot Nothing AndAlso ActionTypes.Contains(CInt(tmpValue)) Then
                        Return True
                    End If
                Next

                Return False

            Else
                Return False
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("ShouldActionCommentsBeEnabled",
                                                                      Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                                                      Nothing, {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("ShouldActionCommentsBeEnabled",
                                                                    Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                                                    Nothing, {}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Function


    ''' <summary>
    ''' Loads a single Invoice by its ID through a stored procedure and returns Nothing when no row
    ''' comes back.
    ''' </summary>
    Private Function GetInvoice(ByVal iid As Integer) As Invoice
        MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("GetInvoice",
                                                                  Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                                                  Nothing, {GetType(Integer)}, Nothing), "AP.New Invoice Entry", New Object() {iid})

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            Dim i As Invoice = Nothing
            Dim ds As New DataSet
            Dim err As String = ""
            Dim sql As String = ""
            ' The ID is passed through iNull before being added to the EXEC text.
            sql = "EXEC LoadInvoiceFromID " & iNull(iid)
            ' SelectFill reports failure through err instead of throwing, so a non-empty err is
            ' turned into an exception here, which the outer Catch logs as a fault and rethrows.
            DT.SelectFill(sql, "Inv", ds, err)
            If Not String.IsNullOrEmpty(err) Then
                Throw New Exception(err)
            End If

            ' Only the first row is used; any extra rows are ignored, and an empty result leaves i
            ' as Nothing, which callers must handle.
            For Each dr As DataRow In ds.Tables("Inv").Rows
                ' The Invoice is built from the row together with the connection string, URL and
                ' connection type of DT and the current user's RefID.
                i = New Invoice(dr, DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                Exit For
            Next
            Return i

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("GetInvoice",
                                                                      Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                                                      Nothing, {GetType(Integer)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("GetInvoice",
                                                                    Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                                                    Nothing, {GetType(Integer)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function


    ''' <summary>
    ''' True when any item in the payment combo has a value that, cast to PaymentTypes, equals
    ''' paymentType; Any stops at the first match, and an empty combo gives False.
    ''' </summary>
    Private Function PaymentMethodExistsInCboPaymentMethods(ByVal paymentType As PaymentTypes)
        MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("PaymentMethodExistsInCboPaymentMethods",
                                                                  Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                                                  Nothing, {GetType(PaymentTypes)}, Nothing), "AP.New Invoice Entry", New Object() {paymentType})

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            ' Items are read through GetBMComboBoxItemsTHREADSAFE and cast to ListItem, so every
            ' item in the combo must be a ListItem or the cast throws.
            Return GetBMComboBoxItemsTHREADSAFE(cboPaymentMethods).Cast(Of ListItem).Any(
                    Function(item As ListItem)
                        Return CType(item.Value, PaymentTypes) = paymentType
                    End Function)

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("PaymentMethodExistsInCboPaymentMethods",
                                                                      Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                                                      Nothing, {GetType(PaymentTypes)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("PaymentMethodExistsInCboPaymentMethods",
                                                                   Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                                                   Nothing, {GetType(PaymentTypes)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function


    ''' <summary>
    ''' True when the payment combo holds at least one item whose value is Escrow or Generic, and
    ''' False otherwise, including when the combo is empty.
    ''' </summary>
    Private Function IsPaymentMethodInCboPaymentMethods(ByVal paymentType As PaymentTypes)
        MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("IsPaymentMethodInCboPaymentMethods",
                                                                  Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                                                  Nothing, {GetType(PaymentTypes)}, Nothing), "AP.New Invoice Entry", New Object() {paymentType})

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            ' The loop returns at the first Escrow or Generic item, so the order of items in the
            ' combo does not change the result.
            For Each itm As ListItem In GetBMComboBoxItemsTHREADSAFE(cboPaymentMethods)
                If itm.Value = PaymentTypes.Escrow Then
                    Return True
                ElseIf itm.Value = PaymentTypes.Generic Then
                    Return True
                End If
            Next

            Return False

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("IsPaymentMethodInCboPaymentMethods",
                                                                      Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                                                      Nothing, {GetType(PaymentTypes)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("IsPaymentMethodInCboPaymentMethods",
                                                                   Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                                                   Nothing, {GetType(PaymentTypes)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function


End Class
