' A dialog that records a partial credit against an existing receivable transaction. The
' constructor loads amounts already reversed and prefills the fields from the original
' transaction. The save handler runs a chain of checks and sets an OK result only when every check
' passes or the user confirms past it. The caller then reads CreditAmount, Description, Reason and
' PostingDate.
Imports ControlsLib
Imports DevExpress.XtraEditors

Public Class frmPartialCredit
    Dim CheckedValue As String = "þ"
    Dim UncheckedValue As String = "¨"
    Dim mCurTransAccountID As Integer
    Dim mCurUnitAccountID As Integer
    Private bIsLoading As Boolean = True
    Private mCreditAmount As Decimal = New Decimal
    Private mClientID As Integer = 0
    Private mARTOriginalTransaction As Common_Objects.ARTransaction = Nothing
    Public Sub New(ByVal iClientID As Integer, ByVal artIncomingTransaction As Common_Objects.ARTransaction)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mClientID = iClientID

        mARTOriginalTransaction = artIncomingTransaction
        ' The partially reversed amount must be loaded before the next line subtracts it; for
        ' example, an amount of 100 with 30 already reversed prefills 70.
        mARTOriginalTransaction.LoadPartiallyAppliedAmounts()
        txtCreditAmount.Text = mARTOriginalTransaction.Amount - mARTOriginalTransaction.PartiallyReversedAmount
        txtDescription.Text = "[CREDIT] - " & mARTOriginalTransaction.Description
        dtpPostingDate.Value = mARTOriginalTransaction.PostingDate

    End Sub

    ''' <summary>
    ''' Filled only by the save handler, so it stays zero until Save is clicked.
    ''' </summary>
    Public ReadOnly Property CreditAmount As Decimal
        Get
            Return mCreditAmount
        End Get
    End Property

    Public ReadOnly Property Description As String
        Get
            Return txtDescription.Text
        End Get
    End Property

    Public ReadOnly Property Reason As String
        Get
            Return txtReason.Text
        End Get
    End Property
    Private Sub frmPartialCredit_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmPartialCredit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dtpPostingDate.Value = mARTOriginalTransaction.PostingDate
    End Sub

    Public Sub LoadForm(ByVal TAcctID As Integer, ByVal uaID As Integer)
        mCurTransAccountID = TAcctID
        mCurUnitAccountID = uaID
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' NumberStyles.Any with the current culture accepts currency symbols and group separators.
        ' Text that fails to parse becomes 0, which the positive-amount check below rejects.
        If Not Decimal.TryParse(txtCreditAmount.Text, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, Me.mCreditAmount) Then
            Me.mCreditAmount = 0D
        End If

        ' Checks the time-stripped date against the posting-days limit. A failure only asks for
        ' confirmation, so answering Yes lets the save continue.
        Dim dv As New Validation.DateValidation(Common_Objects.Globals.gMgmtCoPostingDaysLimit)
        Dim dtp = New Date(dtpPostingDate.Value.Year, dtpPostingDate.Value.Month, dtpPostingDate.Value.Day, 0, 0, 0)
        If Not dv.ValidateDate(dtp, mARTOriginalTransaction.PostingDate) Then
            Dim result = MsgBox(dv.ErrorMessage, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm")
            If result = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        If CType(Me.mCreditAmount, Single) <= 0 Then
            MsgBox("You have not configured an amount to credit, please check your settings and try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' The full original amount is checked first, then the remaining balance. With an amount of
        ' 100 and 30 reversed, 80 passes this check but fails the next one.
        If Me.mCreditAmount > mARTOriginalTransaction.Amount Then
            MsgBox("You cannot create a partial reversal greater than the amount of the original transaction.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        If Me.mCreditAmount > mARTOriginalTransaction.Amount - mARTOriginalTransaction.PartiallyReversedAmount Then
            MsgBox("The amount you specified is unavailable from the current charge.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' Writing the midnight-truncated date back into the picker makes the comparison below and
        ' the PostingDate property both use a date with no time part.
        dtpPostingDate.Value = New Date(dtpPostingDate.Value.Year, dtpPostingDate.Value.Month, dtpPostingDate.Value.Day, 0, 0, 0)
        If dtpPostingDate.Value < mARTOriginalTransaction.PostingDate Then
            MsgBox("You are attempting to create a credit prior to the original transaction's posting date, please check your settings and try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        ElseIf dtpPostingDate.Value < mARTOriginalTransaction.PostingDate Then
            MsgBox("You cannot create this credit prior to the original transaction.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' Checks whether the period is open for receivable settlement. If it is closed, the prompt
        ' decides the outcome, and a False answer cancels the save.
        If SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(mClientID, AlmeVo.Enums.ClosingTypes.ARSettlement, dtpPostingDate.Value) = False Then
            If Not SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, False, "") Then
                Exit Sub
            End If
        End If

        ' Setting DialogResult closes a modally shown form. This line is reached only after all
        ' the checks above.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Read by the caller after the dialog closes. After a successful save it holds the date at
    ''' midnight.
    ''' </summary>
    Public ReadOnly Property PostingDate As DateTime
        Get
            Return dtpPostingDate.Value
        End Get
    End Property

    ''' <summary>
    ''' Paints a gradient across the client area each time the form is repainted.
    ''' </summary>
    Private Sub frmPartialCredit_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
