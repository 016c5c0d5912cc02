' Shows the details of one ARTransaction on a DevExpress form. LoadForm stores the transaction,
' clears the form and calls LoadCurrentTransaction. That method runs the LoadARTransactionDetail
' procedure and keeps the first returned row as mCurTransDetail. It then fills text boxes, labels
' and grids from it in separate Try blocks, and the reversal flags and posting code type decide
' which grid and loaders are used. LoadForm then asks the HasBankDocument procedure whether a
' check image exists, to decide whether the view-check button shows. All control writes in
' LoadCurrentTransaction go through the _THREADSAFE helpers, which move onto the UI thread with
' Invoke when called from another thread.
Imports System.Threading
Imports QUAVENO
Imports System.ComponentModel
Partial Public Class frmViewARTransactionRecord
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Copied from the detail row's Refund flag; it decides whether the invoice link is shown.
    ''' </summary>
    Private bIsRefund As Boolean = False
    ''' <summary>
    ''' When True, LoadForm disables the batch and invoice links after a successful load.
    ''' </summary>
    Private bSuppressLinks As Boolean = False
    Private WithEvents loadCheckBackgroundWorker As System.ComponentModel.BackgroundWorker
    Private WithEvents bwViewCheckQUAVENO As System.ComponentModel.BackgroundWorker
    Private WithEvents bwViewCheckELMENIA As System.ComponentModel.BackgroundWorker
    Private WithEvents fStatus As Common_Objects.frmStatus
    Private WithEvents talbero As Integration
    ''' <summary>
    ''' Read when the balance for non-zObjects transactions is recomputed, right after LoadCharges
    ''' runs.
    ''' </summary>
    Private mAmountApplied As Decimal = 0
    ''' <summary>
    ''' Stores the caller's wid and location for later use; links stay enabled because
    ''' bSuppressLinks keeps its False default.
    ''' </summary>
    Sub New(ByVal wid As Integer, ByVal loc As Point)
        MyBase.New()
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon

        mWid = wid
        mLoc = loc

    End Sub
    ''' <summary>
    ''' Same as the other constructor, but also records whether the batch and invoice links must be
    ''' disabled after loading.
    ''' </summary>
    Sub New(ByVal bNoLinks As Boolean, ByVal wid As Integer, ByVal loc As Point)
        MyBase.new()
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon

        mWid = wid
        mLoc = Loc

        bSuppressLinks = bNoLinks
    End Sub

    ''' <summary>
    ''' True while LoadForm is running; it starts True, so the form counts as loading until the
    ''' first LoadForm finishes.
    ''' </summary>
    Dim bIsLoading As Boolean = True
    Dim bNeedToReload As Boolean = False
    Dim bDemoMode As Boolean = False

    Dim mWid As Integer = 0

    ''' <summary>
    ''' Returns False only when the detail lookup finds no row. In that case bIsLoading stays True
    ''' and the view-check button is left as ClearForm set it. A Nothing transaction just clears the
    ''' form and returns True.
    ''' </summary>
    Public Function LoadForm(ByRef art As Common_Objects.ARTransaction) As Boolean
        bIsLoading = True
        mCurTrans = art
        ClearForm()

        If mCurTrans IsNot Nothing Then
            If LoadCurrentTransaction() = True Then
                ' Links are disabled only after LoadCurrentTransaction has set their visibility,
                ' so this choice wins over that step.
                If bSuppressLinks Then
                    llViewBatch.Enabled = False
                    llViewInvoice.Enabled = False
                End If
            Else
                Return False
            End If

        End If

        'if we have docs
        If mCurTrans IsNot Nothing Then btnViewCheck.visible = IsBankDocumentAvailable(mCurTrans.ID, AlmeVo.Enums.LockboxDocumentTypes.CheckImage)
        bIsLoading = False
        Return True
    End Function
    ''' <summary>
    ''' Runs the HasBankDocument procedure for this transaction and document type and returns its
    ''' scalar result. Any exception gives False, so the view-check button stays hidden rather than
    ''' the load failing.
    ''' </summary>
    Private Function IsBankDocumentAvailable(ByVal ARTransactionID As Integer, ByVal DocType As AlmeVo.Enums.LockboxDocumentTypes) As Boolean
        Dim bResult As Boolean = False
        Try
            Dim sErr As String = ""
            Dim sql As String = ""
            sql = "EXEC HasBankDocument " & xNullFunctions.iNull(ARTransactionID) & ", " & xNullFunctions.iNull(DocType)

            Globals.DT.SelectScalarObject(sql, bResult, "b", sErr)
        Catch ex As Exception
            Return False
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' A missing transaction or a LockboxRecordID of zero or less returns False without a database
    ''' call. Otherwise the IsValidQUAVENOTransactions procedure decides, and any exception counts
    ''' as not valid.
    ''' </summary>
    Private Function IsValidQUAVENOTransaction(ByVal art As Common_Objects.ARTransaction) As Boolean
        If art Is Nothing Then Return False
        If art.LockboxRecordID <= 0 Then Return False
        Dim bResult As Boolean = False
        Try
            Dim sErr As String = ""
            Dim sql As String = ""
            sql = "EXEC IsValidQUAVENOTransactions " & xNullFunctions.iNull(art.ID)

            Globals.DT.SelectScalarObject(sql, bResult, "b", sErr)
        Catch ex As Exception
            Return False
        End Try
        Return bResult

    End Function
    ''' <summary>
    ''' Each section has its own Try, so an error in one section leaves the controls it had not yet
    ''' reached unset but still lets later sections run. Once past the empty-result check it always
    ''' returns True.
    ''' </summary>
    Private Function LoadCurrentTransaction() As Boolean
        Dim ds As New DataSet
        Dim sErr As String = ""
        Dim sql As String = ""
        'load more information
        Try
            sql = "EXEC LoadARTransactionDetail " & xNullFunctions.iNull(mCurTrans.ID)
            Globals.DT.SelectFill(sql, "TD", ds, sErr)
            ' No row means the transaction is not stored yet. The user is told so and False goes
            ' back to LoadForm, which stops there.
            If ds.Tables("TD").Rows.Count = 0 Then
                MsgBox("This transaction has not been written into the database yet.  If you need to remove this pending transaction, click the 'View Pending Transactions' button below.", MsgBoxStyle.Exclamation, "Transaction Details Not Available")
                Return False
            End If
            ' Only the first returned row is used; the loop exits after building the detail
            ' object.
            For Each r As DataRow In ds.Tables("TD").Rows
                mCurTransDetail = New Common_Objects.ARTransactionDetail(r)
                Exit For
            Next
        Catch ex As Exception

        End Try
        Try
            ' ARepay amounts are negated for display, so a stored -250 shows as 250. IIf formats
            ' both values before choosing one.
            SetTextBoxText_THREADSAFE(txtAmount, IIf(mCurTransDetail.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.ARepay, Functions.FormatCurrency(-mCurTransDetail.Amount, , , , , "$"), Functions.FormatCurrency(mCurTransDetail.Amount, , , , , "$")))
            SetTextBoxText_THREADSAFE(txtBalanceDue, Functions.FormatCurrency(mCurTransDetail.Balance, , , , , "$"))
            SetTextBoxText_THREADSAFE(txtDateCreated, mCurTransDetail.DateCreated.ToShortDateString)

            SetMemoEditText_THREADSAFE(txtDescription, mCurTransDetail.Description)
            SetTextBoxText_THREADSAFE(txtPostingCode, mCurTransDetail.PostingCode.PostingCode)
            SetTextBoxText_THREADSAFE(txtPostingDate, mCurTransDetail.PostingDate.ToShortDateString)
            SetTextBoxText_THREADSAFE(txtRefNumber, mCurTransDetail.RefNumber)


            ' The name is chosen by position in the GetNames array, so PaymentType is used as an
            ' index; negative values leave the box untouched.
            If mCurTransDetail.PaymentType >= 0 Then
                txtPaymentType.Text = AlmeVo.Enums.GetNameFromEnum([Enum].GetNames(GetType(AlmeVo.Enums.PaymentTypes))(mCurTransDetail.PaymentType).Replace("PaymentTypes.", ""))
            End If

            bIsRefund = mCurTransDetail.Refund

            SetLinkLabelVisible_THREADSAFE(llViewInvoice, bIsRefund)
            SetLinkLabelTag_THREADSAFE(llViewInvoice, mCurTransDetail.RefundInvoiceID)
            SetCheckBoxChecked_THREADSAFE(chkACH, mCurTransDetail.ACH)

            ' For ARepay the balance box holds the unapplied amount, so its label is renamed to
            ' match.
            If mCurTransDetail.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.ARepay Then
                SetLabelText_THREADSAFE(lblBalanceDue, "Unapplied:")
            End If
        Catch ex As Exception

        End Try
        'set visibility of dgs
        Try
            SetLabelVisible_THREADSAFE(lblNA, mCurTransDetail.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.zObjects)
            SetTextBoxVisible_THREADSAFE(txtPaymentType, mCurTransDetail.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.ARepay)
            ' Shown both on a transaction that was reversed and on the reversal itself. Otherwise
            ' it is hidden and unchecked, so nothing from an earlier load carries over.
            If mCurTransDetail.Reversed Or mCurTransDetail.ReversalID > 0 Then
                SetCheckBoxVisible_THREADSAFE(chkShowReversal, True)
                SetCheckBoxChecked_THREADSAFE(chkShowReversal, mCurTrans.ShowReversal)
            Else
                SetCheckBoxVisible_THREADSAFE(chkShowReversal, False)
                SetCheckBoxChecked_THREADSAFE(chkShowReversal, False)
            End If
        Catch ex As Exception

        End Try
        Try
            ' Reversed is tested first, so a transaction that is both reversed and has a
            ' ReversalID gets the reversed banner.
            If mCurTransDetail.Reversed = True Then
                SetLabelText_THREADSAFE(lblMessage, "۰۰۰ REVERSED ۰۰۰")
                SetLabelBorder_THREADSAFE(lblMessage, True)
            ElseIf mCurTransDetail.ReversalID > 0 Then
                SetLabelText_THREADSAFE(lblMessage, "۰۰۰ REVERSAL ۰۰۰")
                SetLabelBorder_THREADSAFE(lblMessage, True)
            Else : SetLabelText_THREADSAFE(lblMessage, "")
                SetLabelBorder_THREADSAFE(lblMessage, False)
            End If
        Catch ex As Exception

        End Try
        Try
            ' Reversal-related transactions show only the reverse grid and load related
            ' transactions. llViewBatch visibility is not changed on this path.
            If mCurTransDetail.Reversed = True Or mCurTransDetail.ReversalID > 0 Then
                SetDGVisible_THREADSAFE(dgReverse, True)
                SetDGVisible_THREADSAFE(dgApplication, False)
                SetDGVisible_THREADSAFE(dgPayments, False)
                SetLabelText_THREADSAFE(lblPayments, "Related Reversal/Change Transactions")
                LoadRelatedTransactions()
                SetLinkLabelVisible_THREADSAFE(llChange, False)
            Else
                ' For posting code types other than ARepay and zObjects, neither grid is made
                ' visible.
                SetDGVisible_THREADSAFE(dgApplication, mCurTransDetail.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.ARepay)
                SetDGVisible_THREADSAFE(dgPayments, mCurTransDetail.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.zObjects)
                SetDGVisible_THREADSAFE(dgReverse, False)
                If mCurTransDetail.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.zObjects Then
                    SetLabelText_THREADSAFE(lblPayments, "Payments Applied to this Charge:")
                    LoadPayments()
                    ' InterestHasBeenApplied is checked before IsInterest, so a charge with both
                    ' flags shows the interest charges link text and loader.
                    If mCurTransDetail.InterestHasBeenApplied Then
                        SetLinkLabelVisible_THREADSAFE(llViewInterestSummary, True)
                        SetLinkLabelText_THREADSAFE(llViewInterestSummary, "View Interest Charges")
                        LoadAppliedInterest()
                    ElseIf mCurTransDetail.IsInterest Then
                        SetLinkLabelVisible_THREADSAFE(llViewInterestSummary, True)
                        SetLinkLabelText_THREADSAFE(llViewInterestSummary, "View Charges")
                        LoadAppliedInterestCharges()
                    End If

                Else
                    SetLabelText_THREADSAFE(lblPayments, "Application of Payment:")
                    LoadCharges()
                    ' Overwrites the balance set earlier. With an ARepay amount of -250 and
                    ' mAmountApplied of 100, it shows 250 - 100 = 150.
                    SetTextBoxText_THREADSAFE(txtBalanceDue, Functions.FormatCurrency(IIf(mCurTransDetail.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.ARepay, -mCurTransDetail.Amount, mCurTransDetail.Amount) - mAmountApplied, , , , , "$"))
                End If
                SetLinkLabelVisible_THREADSAFE(llChange, (mCurTrans.ChangedID > 0))
                SetLinkLabelVisible_THREADSAFE(llViewBatch, (mCurTrans.BatchID > 0))
            End If
        Catch ex As Exception

        End Try
        Try
            ' GL entries load last and in their own Try, so failures in the display sections above
            ' do not stop them.
            LoadGLEntries()
        Catch ex As Exception

        End Try

        Return True
    End Function


#Region "Thread Safe"
    ''' <summary>
    ''' Each helper below follows one pattern: if the control belongs to another thread, it calls
    ''' Me.Invoke with a delegate to itself. Invoke waits for the UI thread, which runs the same
    ''' helper again, now taking the direct branch.
    ''' </summary>
    Private Delegate Sub DEL_SetTextBoxText(ByVal txt As ControlsLib.DJTextBox, ByVal str As String)
    Private Sub SetTextBoxText_THREADSAFE(ByVal txt As ControlsLib.DJTextBox, ByVal str As String)
        If txt.InvokeRequired Then
            Dim MyDelegate As New DEL_SetTextBoxText(AddressOf SetTextBoxText_THREADSAFE)
            Me.Invoke(MyDelegate, New Object() {txt, str})
        Else
            txt.Text = str
        End If
    End Sub

    Private Delegate Sub DEL_SetMemoEditText(ByVal txt As DevExpress.XtraEditors.MemoEdit, ByVal str As String)
    Private Sub SetMemoEditText_THREADSAFE(ByVal txt As DevExpress.XtraEditors.MemoEdit, ByVal str As String)
        If txt.InvokeRequired Then
            Dim MyDelegate As New DEL_SetMemoEditText(AddressOf SetMemoEditText_THREADSAFE)
            Me.Invoke(MyDelegate, New Object() {txt, str})
        Else
            txt.Text = str
        End If
    End Sub

    Private Delegate Sub DEL_SetLinkLabelVisible(ByVal ll As ControlsLib.DJLinkLabel, ByVal bVis As Boolean)
    Private Sub SetLinkLabelVisible_THREADSAFE(ByVal ll As ControlsLib.DJLinkLabel, ByVal bVis As Boolean)
        If ll.InvokeRequired Then
            Dim MyDelegate As New DEL_SetLinkLabelVisible(AddressOf SetLinkLabelVisible_THREADSAFE)
            Me.Invoke(MyDelegate, New Object() {ll, bVis})
        Else
            ll.Visible = bVis
        End If
    End Sub
    Private Delegate Sub DEL_SetLabelVisible(ByVal ll As ControlsLib.DJLabel, ByVal bVis As Boolean)
    Private Sub SetLabelVisible_THREADSAFE(ByVal ll As ControlsLib.DJLabel, ByVal bVis As Boolean)
        If ll.InvokeRequired Then
            Dim MyDelegate As New DEL_SetLabelVisible(AddressOf SetLabelVisible_THREADSAFE)
            Me.Invoke(MyDelegate, New Object() {ll, bVis})
        Else
            ll.Visible = bVis
        End If
    End Sub
    Private Delegate Sub DEL_SetTextBoxVisible(ByVal txt As ControlsLib.DJTextBox, ByVal bVis As Boolean)
    Private Sub SetTextBoxVisible_THREADSAFE(ByVal txt As ControlsLib.DJTextBox, ByVal bVis As Boolean)
        If txt.InvokeRequired Then
            Dim MyDelegate As New DEL_SetTextBoxVisible(AddressOf SetTextBoxVisible_THREADSAFE)
            Me.Invoke(MyDelegate, New Object() {txt, bVis})
        Else
            txt.Visible = bVis
        End If
    End Sub

    Private Delegate Sub DEL_SetLinkLabelTag(ByVal ll As ControlsLib.DJLinkLabel, ByVal tag As Object)
    Private Sub SetLinkLabelTag_THREADSAFE(ByVal ll As ControlsLib.DJLinkLabel, ByVal tag As Object)
        If ll.InvokeRequired Then
            Dim MyDelegate As New DEL_SetLinkLabelTag(AddressOf SetLinkLabelTag_THREADSAFE)
            Me.Invoke(MyDelegate, New Object() {ll, tag})
        Else
            ll.Tag = tag
        End If
    End Sub
    Private Delegate Sub DEL_SetLinkLabelText(ByVal ll As ControlsLib.DJLinkLabel, ByVal txt As String)
    Private Sub SetLinkLabelText_THREADSAFE(ByVal ll As ControlsLib.DJLinkLabel, ByVal txt As String)
        If ll.InvokeRequired Then
            Dim MyDelegate As New DEL_SetLinkLabelText(AddressOf SetLinkLabelText_THREADSAFE)
            Me.Invoke(MyDelegate, New Object() {ll, txt})
        Else
            ll.Text = txt
        End If
    End Sub
    Private Delegate Sub DEL_SetLabelText(ByVal ll As ControlsLib.DJLabel, ByVal txt As String)
    Private Sub SetLabelText_THREADSAFE(ByVal ll As ControlsLib.DJLabel, ByVal txt As String)
        If ll.InvokeRequired Then
            Dim MyDelegate As New DEL_SetLabelText(AddressOf SetLabelText_THREADSAFE)
            Me.Invoke(MyDelegate, New Object() {ll, txt})
        Else
            ll.Text = txt
        End If
    End Sub
    Private Delegate Sub DEL_SetLabelBorder(ByVal ll As ControlsLib.DJLabel, ByVal bShowBorder As Boolean)
    Private Sub SetLabelBorder_THREADSAFE(ByVal ll As ControlsLib.DJLabel, ByVal bShowBorder As Boolean)
        If ll.InvokeRequired Then
            Dim MyDelegate As New DEL_SetLabelBorder(AddressOf SetLabelBorder_THREADSAFE)
            Me.Invoke(MyDelegate, New Object() {ll, bShowBorder})
        Else
            ' A True flag sets BorderStyle to 1 and a False flag sets it to 0.
            If bShowBorder = True Then
                ll.BorderStyle = 1
            Else
                ll.BorderStyle = 0
            End If
        End If
    End Sub
    Private Delegate Sub DEL_SetCheckBoxChecked(ByVal chk As ControlsLib.TGCheckBox, ByVal bChecked As Boolean)
    Private Sub SetCheckBoxChecked_THREADSAFE(ByVal chk As ControlsLib.TGCheckBox, ByVal bChecked As Boolean)
        If chk.InvokeRequired Then
            Dim MyDelegate As New DEL_SetCheckBoxChecked(AddressOf SetCheckBoxChecked_THREADSAFE)
            Me.Invoke(MyDelegate, New Object() {chk, bChecked})
        Else
            chk.Checked = bChecked
        End If
    End Sub
    Private Delegate Sub DEL_SetCheckBoxVisible(ByVal chk As ControlsLib.TGCheckBox, ByVal bvis As Boolean)
    Private Sub SetCheckBoxVisible_THREADSAFE(ByVal chk As ControlsLib.TGCheckBox, ByVal bvis As Boolean)
        If chk.InvokeRequired Then
            Dim MyDelegate As New DEL_SetCheckBoxVisible(AddressOf SetCheckBoxVisible_THREADSAFE)
            Me.Invoke(MyDelegate, New Object() {chk, bvis})
        Else
            chk.Visible = bvis
        End If
    End Sub
    Private Delegate Sub DEL_SetDGVisible(ByVal dg As ControlsLib.DJDataGridView, ByVal bvis As Boolean)
    Private Sub SetDGVisible_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByVal bvis As Boolean)
        If dg.InvokeRequired Then
            Dim MyDelegate As New DEL_SetDGVisible(AddressOf SetDGVisible_THREADSAFE)
            Me.Invoke(MyDelegate, New Object() {dg, bvis})
        Else
            dg.Visible = bvis
        End If
    End Sub
    Private Delegate Sub DEL_SetPBImage(ByVal pb As System.Windows.Forms.PictureBox, ByVal img As System.Drawing.Image)
    Private Sub SetPBImage_THREADSAFE(ByVal pb As System.Windows.Forms.PictureBox, ByVal img As System.Drawing.Image)
        If pb.InvokeRequired Then
            Dim MyDelegate As New DEL_SetPBImage(AddressOf SetPBImage_THREADSAFE)
            Me.Invoke(MyDelegate, New Object() {pb, img})
        Else
            pb.Image = img
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Fills dgInterestApplied from the LoadAppliedInterest procedure for the current transaction.
    ''' Nothing here catches exceptions; a bad PostingDate is caught by the Try around the call in
    ''' LoadCurrentTransaction.
    ''' </summary>
    Private Sub LoadAppliedInterest()
        Dim ds As New DataSet
        Dim sErr As String = ""
        Dim sql As String = ""
        sql = "EXEC LoadAppliedInterest " & xNullFunctions.iNull(mCurTrans.ID)
        Globals.DT.SelectFill(sql, "I", ds, sErr)
        With dgInterestApplied
            .ClearDG()
            ' The amount and balance columns are hidden, and each row passes empty strings for
            ' those two cells.
            colIAmount.Visible = False
            colIBalance.Visible = False
            For Each r As DataRow In ds.Tables("I").Rows
                Dim dgr As New ControlsLib.DJDataGridViewRow
                ' Each grid row keeps its source DataRow in Tag, so later handlers can reach the
                ' full record.
                dgr.Tag = r
                dgr.CreateCells(dgInterestApplied, Cdate(r("PostingDate")).ToShortDateString, xNullFunctions.sNull(r("Description")), "", "", Functions.FormatCurrency(xNullFunctions.decNull(r("Interest")), , , , , "$"))
            Next
        End With
        ' SetProperties is applied once, after all rows have been added.
        dgInterestApplied.SetProperties()
    End Sub

End Class
