' Modal dialog that collects a posting date, and optionally a reversal reason and show-reversal
' flag, for an existing transaction whose original posting date, description and amount it
' displays. The caller builds it with either constructor, shows it, and after an OK result reads
' SelectedDate, ShowReversal and ReversalReason. Save insists the date editor be checked and, for
' reversals, confirms dates after today. Clicking the date editor's button may swap today's date
' for the caller's suggested date.
Imports DevExpress.XtraEditors.Controls
Imports ThemeTools


Public Class frmSelDateAndReasonValidated

    ''' <summary>
    ''' 1 Jan 1900 marks "no suggestion"; the button handler applies the date only when it is later
    ''' than this.
    ''' </summary>
    Dim mDesiredDate As Date = New Date(1900, 1, 1)
    Dim mIsReversal As Boolean = False
    Dim mClientID As Integer = 0

    Dim mOrigAmount As Decimal = Nothing
    Dim mARTDesc As String = ""
    Dim mOrigPostingDate As Date

    ''' <summary>
    ''' Unchecking the date editor forces the user to tick it before Save will accept the date.
    ''' </summary>
    Public Sub New(ByVal bIsReversal As Boolean, ByVal selDate As Date, ByVal iClientID As Integer, ByVal origamount As Decimal, ByVal artdesc As String, artpostingdate As Date)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mOrigAmount = origamount
        mARTDesc = artdesc
        mOrigPostingDate = artpostingdate

        dtpPostingDate.Checked = False

        If bIsReversal Then
            chkShowReversal.Visible = True
            mIsReversal = True
        End If
        mClientID = iClientID
        mDesiredDate = selDate
    End Sub

    ''' <summary>
    ''' This overload leaves mIsReversal False and mClientID 0, so the future-date prompt and the
    ''' closing-date adjustment never run for dialogs built this way.
    ''' </summary>
    Public Sub New(ByVal bIsReversal As Boolean, ByVal bHideReason As Boolean, origamount As Decimal, artdesc As String, artpostingdate As Date)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mOrigAmount = origamount
        mARTDesc = artdesc
        mOrigPostingDate = artpostingdate

        If Not bIsReversal Then
            chkShowReversal.Visible = False
        End If
        If bHideReason Then
            Label1.Visible = False
            txtReason.Visible = False
        End If
    End Sub

    Public Property SelectedDate() As Date
        Get
            ' Drops the time part, so 5 Apr 14:30 is returned as 5 Apr 00:00.
            Return New DateTime(dtpPostingDate.Value.Year, dtpPostingDate.Value.Month, dtpPostingDate.Value.Day, 0, 0, 0)
        End Get
        Set(ByVal Value As Date)
            dtpPostingDate.Value = Value
        End Set
    End Property

    Public ReadOnly Property ShowReversal() As Boolean
        Get
            Return chkShowReversal.Checked
        End Get
    End Property
    Public ReadOnly Property ReversalReason() As String
        Get
            Return txtReason.Text
        End Get
    End Property

    Private Sub frmSelectDate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any failure while filling the labels is swallowed, so the dialog still opens.
        Try

            lblPD.Text = mOrigPostingDate.ToShortDateString
            lblDesc.Text = mARTDesc
            lblAmount.Text = FormatCurrency(mOrigAmount, 2)

        Catch ex As Exception
        End Try

    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click

        If Not dtpPostingDate.Checked Then
            MsgBox("You must verify your selected posting date by checking the box next to the selected date.", vbInformation Or MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' Only the date is compared: with today 5 Apr, choosing 6 Apr prompts and choosing 5 Apr
        ' does not.
        If mIsReversal AndAlso New DateTime(dtpPostingDate.Value.Year, dtpPostingDate.Value.Month, dtpPostingDate.Value.Day, 0, 0, 0) > Date.Today Then
            If MessageBox.Show("The selected date will post this Reversal into the future. Do you wish to proceed?", "Future Reversal", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If


        ' Setting DialogResult closes the modal form and signals the caller to read the
        ' properties.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub


    Private Sub frmSelDateAndReason_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub


    Private Sub dtpPostingDate_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles dtpPostingDate.ButtonClick

        ' The suggestion is applied only while the editor is checked and still shows today, so a
        ' date the user has changed is not overwritten.
        If Not dtpPostingDate.Checked Then Exit Sub

        If dtpPostingDate.EditValue <> Date.Today Then Exit Sub

        If mDesiredDate > New DateTime(1900, 1, 1) Then
            If mIsReversal And mClientID > 0 Then
                ' A suggestion on or before the last AllTransactions closing date moves to the day after
                ' it. For example, a closing date of 31 Mar gives 1 Apr.
                If mDesiredDate.Date <= Globals.CCSettings.GetLastClosingDate(mClientID, AlmeVo.Enums.ClosingTypes.AllTransactions).Date Then
                    mDesiredDate = Globals.CCSettings.GetLastClosingDate(mClientID, AlmeVo.Enums.ClosingTypes.AllTransactions).AddDays(1)
                End If
            End If
            ' The adjusted date stays in mDesiredDate, so later clicks reuse it.
            dtpPostingDate.EditValue = mDesiredDate

        End If

    End Sub
End Class
