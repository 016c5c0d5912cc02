''' <summary>
''' Dialog for choosing one date and, optionally, flagging a reversal with a reason. Each
''' constructor builds the designer controls, applies the shared icon and preselects a date. The
''' reversal checkbox is shown only when the reversal constructor gets True. Save and Cancel only
''' set DialogResult, so the caller shows the form modally, checks the result, then reads the
''' properties, which read the controls directly.
''' </summary>
Public Class frmSelDateAndReason

    Public Sub New(ByVal selDate As Date)
        ' This call is required by the designer.
        Me.InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        Me.mcMain.SetSelection(selDate)
        ' Restricts the calendar to one day, so SelectedDate, which reads SelectionStart, covers
        ' the whole selection.
        Me.mcMain.SelectionMode = DevExpress.XtraEditors.Repository.CalendarSelectionMode.Single
        Me.chkShowReversal.Visible = False

    End Sub
    Public Sub New()
        ' This call is required by the designer.
        Me.InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Today carries no time of day, so the preselected date is at midnight.
        Me.mcMain.SetSelection(Today)
        Me.chkShowReversal.Visible = False

    End Sub

    Public Sub New(ByVal bIsReversal As Boolean, ByVal selDate As Date)

        ' This call is required by the designer.
        Me.InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        Me.mcMain.SetSelection(selDate)
        If bIsReversal Then
            Me.chkShowReversal.Visible = True
        End If

    End Sub
    Public Property SelectedDate As Date
        Get
            Return Me.mcMain.SelectionStart
        End Get
        Set(value As Date)
            Me.mcMain.SetSelection(value)
        End Set
    End Property
    Public ReadOnly Property ShowReversal As Boolean
        Get
            Return Me.chkShowReversal.Checked
        End Get
    End Property

    Public ReadOnly Property ReversalReason As String
        Get
            Return Me.txtReason.Text
        End Get
    End Property

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' On a form shown with ShowDialog, setting DialogResult closes it and becomes ShowDialog's
        ' return value.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmSelDateAndReason_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
