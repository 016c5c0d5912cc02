' A dialog for choosing ACH payment plan report filters: three ACH type checkboxes and two status
' checkboxes. The caller reads the choices through five read-only properties once the dialog's
' result is set. The parameterized constructor pre-fills the boxes and turns Next into Save, for
' editing an earlier selection. Next sets OK only after validation passes, and Cancel sets Cancel.
Imports ControlsLib

Public Class frmSelectACHPaymentPlanReportOptions

#Region " Constructors"

    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    ''' <remarks>Ensures form is always set to default state.</remarks>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon
    End Sub

    ''' <summary>
    ''' Constructor used when modifying Report Options selection.
    ''' </summary>
    Public Sub New(ByVal bRec As Boolean,
                   ByVal bMan As Boolean,
                   ByVal bOneTime As Boolean,
                   ByVal bActive As Boolean,
                   ByVal bInactive As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon
        ' The boxes exist only after InitializeComponent, so they are filled here, after that
        ' call.
        chkRecurring.Checked = bRec
        chkManual.Checked = bMan
        chkOneTime.Checked = bOneTime
        chkActive.Checked = bActive
        chkInactive.Checked = bInactive
        ' Only the caption and icon change; the click still runs the same validation.
        btnNext.Text = "Save"
        btnNext.ImageOptions.ImageUri = "Save;Size16x16"
    End Sub

#End Region

#Region " Public Procedures "

    ''' <summary>
    ''' Each property reads the live checkbox, so any later change to a box shows in the value.
    ''' </summary>
    Public ReadOnly Property Recurring As Boolean
        Get
            Return chkRecurring.Checked
        End Get
    End Property
    Public ReadOnly Property Manual As Boolean
        Get
            Return chkManual.Checked
        End Get
    End Property
    Public ReadOnly Property OneTime As Boolean
        Get
            Return chkOneTime.Checked
        End Get
    End Property
    Public ReadOnly Property Active As Boolean
        Get
            Return chkActive.Checked
        End Get
    End Property
    Public ReadOnly Property Inactive As Boolean
        Get
            Return chkInactive.Checked
        End Get
    End Property

#End Region

#Region " Private Procedures "

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' On failure DialogResult stays unset, so the user can fix the selection.
        If IsValidated() Then
            DialogResult = DialogResult.OK
        End If
    End Sub
    Private Function IsValidated() As Boolean
        ' If only Manual is checked, this test is False and the status check follows.
        If chkRecurring.Checked = False And chkManual.Checked = False And chkOneTime.Checked = False Then
            MsgBox("You must select at least one ACH Type (Recurring, Manual, and/or One-Time) in order to get any results. Please try again.", MsgBoxStyle.Exclamation, "Selection Error")
            IsValidated = False
        ElseIf chkActive.Checked = False And chkInactive.Checked = False Then
            MsgBox("You must select a Status (either Active, Inactive, or both) in order to get any results. Please try again.", MsgBoxStyle.Exclamation, "Selection Error")
            IsValidated = False
        Else
            IsValidated = True
        End If
    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel skips validation, so the user can leave with nothing selected.
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmSelectACHPaymentPlanReportOptions_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' Fills the whole client area with the gradient on every Paint.
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

    Private Sub frmSelectACHPaymentPlanReportOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub

#End Region

End Class
