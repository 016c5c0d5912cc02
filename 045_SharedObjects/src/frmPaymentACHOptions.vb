''' <summary>
''' Modal dialog that collects an effective date and an optional end date for ACH payments. The
''' constructor defaults both pickers to today and relabels the save button "Continue". The checkbox
''' toggles the end-date picker. The two read-only properties turn the picked days into end-of-day
''' timestamps, and the end date falls back to a fixed far-future value when the box is unchecked.
''' The caller reads them after the dialog closes with OK.
''' </summary>
Public Class frmPaymentACHOptions

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        me.Icon = Favicon

        ' Add any initialization after the InitializeComponent() call.
        btnSave.Text = "Continue"
        btnSave.Enabled = True
        ' These defaults mean that if the user changes nothing, both properties describe today,
        ' the end date only once the box is checked.
        dtpACHEndDate.Value = DateTime.Today
        dtpEffectiveDate.Value = DateTime.Today
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub


    Private Sub chkOnlyPaymentsAfter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOnlyPaymentsAfter.CheckedChanged
        ' This only toggles whether the picker can be used. ACHEndDate checks the box again on its
        ' own, so a value left in a disabled picker is ignored.
        If chkOnlyPaymentsAfter.Checked Then
            dtpACHEndDate.Enabled = True
        Else
            dtpACHEndDate.Enabled = False
        End If
    End Sub

    Public ReadOnly Property ACHEndDate() As DateTime
        Get

            If chkOnlyPaymentsAfter.Checked Then
                Dim dt As DateTime = dtpACHEndDate.Value
                ' Drops the picker's time and uses 23:59:59, so a picked 3:15 PM becomes the very
                ' end of that same day.
                Return New DateTime(dt.Year, dt.Month, dt.Day, 23, 59, 59)
            Else
                ' DateTime cannot be Nothing, so an unchecked box returns a fixed far-future
                ' midnight.
                Return New DateTime(2100, 1, 1)
            End If
        End Get
    End Property

    Public ReadOnly Property ACHEffectiveDate() As DateTime
        Get
            Dim dt As DateTime = dtpEffectiveDate.Value

            ' Same end-of-day normalization as ACHEndDate, with no checkbox involved.
            Return New DateTime(dt.Year, dt.Month, dt.Day, 23, 59, 59)
        End Get
    End Property

	Private Sub frmACHTimeOptios_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
		ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
	End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub dtpEffectiveDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpEffectiveDate.ValueChanged

    End Sub
End Class
