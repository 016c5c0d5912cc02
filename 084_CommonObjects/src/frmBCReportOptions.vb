' Options dialog that collects a report date range, a variance display choice and, optionally, a
' condensed currency flag. The constructor presets the controls from its arguments and compacts
' the layout when the dates are hidden. OK copies the pickers and the checked radio into private
' fields that the read-only properties expose, then closes with an OK result. Cancel closes
' without filling those fields.
Imports DevExpress.XtraEditors
Imports DevExpress.Utils

''' <summary>
''' Form used to set report options for the Budget Comparison Report
''' </summary>
Public Class frmBCReportOptions
    Private mFromDate As Date
    Private mToDate As Date
    ''' <summary>
    ''' Defaults to 0 (amount), and keeps that value if no radio is checked when OK is pressed.
    ''' </summary>
    Private mVarianceType As Integer = 0

    Public Sub New(ByVal HideDates As Boolean, Optional curVarianceType As Integer = 0, Optional bShowCondensedFormatting As Boolean = False, Optional isCondensedCurrencyFormattingSelected As Boolean = False)

        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        ' With values outside 0 to 2, no radio is preselected.
        Dim varianceTypeIsOutOfRange As Boolean = curVarianceType < 0 OrElse curVarianceType > 2

        If bShowCondensedFormatting Then
            chkUseCondensedCurrency.Visible = True
            chkUseCondensedCurrency.Checked = isCondensedCurrencyFormattingSelected
        End If

        ' Set date values to the start of last month and the end of last month
        Me.dtpFrom.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMonths(-1)
        ' The first of the current month minus one minute: in March this gives 23:59 on the last
        ' day of February, while dtpFrom gives 1 February at 00:00.
        Me.dtpTo.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMinutes(-1)

        If (HideDates = True) Then
            dtpFrom.Visible = False
            dtpTo.Visible = False
            lblTop.Visible = False
            lblBottom.Visible = False

            ' Moves the radios up into the space left by the hidden pickers and labels.
            rdoAmount.Top = 25
            rdoPercent.Top = 50
            rdoBoth.Top = 75

            If bShowCondensedFormatting Then
                ' With an out-of-range variance type, only the checkbox and buttons are shown.
                If varianceTypeIsOutOfRange Then
                    Me.ShowOnlyCondensedCurrencyOption()
                Else
                    chkUseCondensedCurrency.Top = 100
                    Me.Height = 220
                    btnCancel.Top = 140
                    btnOK.Top = 140
                End If
            Else
                Me.Height = 190
                btnCancel.Top = 130
                btnOK.Top = 130
            End If
        End If

        If Not varianceTypeIsOutOfRange Then
            If curVarianceType = 0 Then
                rdoAmount.Checked = True
            ElseIf curVarianceType = 1 Then
                rdoPercent.Checked = True
            ElseIf curVarianceType = 2 Then
                rdoBoth.Checked = True
            End If
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        mFromDate = Me.dtpFrom.Value
        mToDate = Me.dtpTo.Value

        ' If no radio is checked, the earlier value of mVarianceType is kept.
        If (rdoAmount.Checked) Then
            mVarianceType = 0
        ElseIf (rdoPercent.Checked) Then
            mVarianceType = 1
        ElseIf (rdoBoth.Checked) Then
            mVarianceType = 2
        End If

        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Hides all three variance radios and shrinks the form to 150 pixels high, so only the
    ''' checkbox and buttons remain.
    ''' </summary>
    Private Function ShowOnlyCondensedCurrencyOption()
        rdoAmount.Visible = False
        rdoPercent.Visible = False
        rdoBoth.Visible = False
        Me.Height = 150
        chkUseCondensedCurrency.Top = 25
        btnCancel.Top = 75
        btnOK.Top = 75
    End Function

    Public ReadOnly Property FromDate() As Date
        Get
            Return Me.mFromDate
        End Get
    End Property

    Public ReadOnly Property ToDate() As Date
        Get
            Return Me.mToDate
        End Get
    End Property

    Public ReadOnly Property VarianceType() As Integer
        Get
            Return mVarianceType
        End Get
    End Property

    Public ReadOnly Property UseCondensedCurrencyFormatting() As Boolean
        Get
            ' Reads the checkbox directly, so it reports the current state even after Cancel.
            Return chkUseCondensedCurrency.Checked
        End Get
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmBCReportOptions_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' Repaints the gradient over the whole client area on every Paint event.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
