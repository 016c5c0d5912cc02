''' <summary>
''' A modal dialog for editing a schedule: a frequency held as a combo-box index, a start date, and
''' an optional end date chosen with two radio buttons. Callers set the properties, show the form,
''' and read the properties back when the result is OK. Save and Cancel only set DialogResult, which
''' closes the dialog. The Boolean constructor with False makes the form read-only when it loads.
''' </summary>
Public Class frmSetSchedule
  Private bIsReadOnly As Boolean = False

  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Me.Icon = Globals.Favicon
  End Sub
  Public Sub New(ByVal bEditable As Boolean)

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Me.Icon = Globals.Favicon
    bIsReadOnly = Not bEditable
  End Sub
  Public Property Frequency() As Integer
    Get
      Return cboFrequency.SelectedIndex
    End Get
    Set(ByVal Value As Integer)
      cboFrequency.SelectedIndex = Value
    End Set
  End Property

  Public Property StartDate() As Date
    Get
      ' Drops the time of day, so a picker showing 3:45 PM on a day yields midnight of that day.
      Return New Date(dpStart.Value.Year, dpStart.Value.Month, dpStart.Value.Day)
    End Get
    Set(ByVal Value As Date)
      ' Any value not after what dNull returns for these arguments counts as unset and shows
      ' today.
      If Value <= AlmeVo.xNullFunctions.dNull(Nothing, 0, True) Then
        dpStart.Value = Today
      Else
        dpStart.Value = CDate(Value.ToShortDateString)
      End If
    End Set
  End Property

  Public Property EndType() As Integer
    Get
      ' With neither radio checked, the getter falls through and returns 0.
      If rNoEndDate.Checked = True Then
        Return 0
      ElseIf rEndDate.Checked = True Then
        Return 1
      End If
    End Get
    Set(ByVal Value As Integer)
      If Value = 0 Then
        rNoEndDate.Checked = True
      ElseIf Value = 1 Then
        rEndDate.Checked = True
      End If
    End Set
  End Property

  Public Property EndDate() As Date
    Get
      If rEndDate.Checked Then
        Return New Date(dpEnd.Value.Year, dpEnd.Value.Month, dpEnd.Value.Day)
      Else
        ' With no end date, the value from dNull stands in for an absent end.
        Return CDate(AlmeVo.xNullFunctions.dNull(Nothing, 0, True))
      End If
    End Get
    Set(ByVal Value As Date)
      ' Set EndType before EndDate, or the given date is replaced by today.
      If rEndDate.Checked Then
        dpEnd.Value = CDate(Value.ToShortDateString)
      Else
        dpEnd.Value = Today
      End If
    End Set
  End Property

  Private Sub frmSetSchedule_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' The parameterless constructor leaves this False, so the form stays editable.
    If bIsReadOnly Then
      cboFrequency.Enabled = False
      dpStart.Enabled = False
      dpEnd.Enabled = False
      rNoEndDate.Enabled = False
      rEndDate.Enabled = False
      btnSave.Enabled = False
      Me.Text = Me.Text + " - READ ONLY"
    End If

  End Sub

  Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
    Me.DialogResult = Windows.Forms.DialogResult.OK
  End Sub

  Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    Me.DialogResult = DialogResult.Cancel
  End Sub

  Private Sub frmSetSchedule_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
  End Sub

End Class
