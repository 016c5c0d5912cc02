' Dialog for entering or editing a submission type and its description: the two-argument
' constructor stores starting values, Load copies them into the text boxes, and the caller reads
' TypeText and DescriptionText once Save has set the result to OK. Close sets the result to
' Cancel.
Imports ControlsLib.Enums
Imports ThemeTools
Imports CommonObjects
Imports SharedObjects

Public Class frmSubmissionType

  Private mType As String
  Private mDescription As String
  Public Sub New()
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    ' Add any initialization after the InitializeComponent() call.
    Me.Icon = SharedObjects.Globals.Favicon
  End Sub
  ''' <summary>
  ''' The values wait in fields and reach the text boxes only when Load runs.
  ''' </summary>
  Public Sub New(ByVal typ As String, ByVal desc As String)
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    ' Add any initialization after the InitializeComponent() call.
    Me.Icon = SharedObjects.Globals.Favicon
    mType = typ
    mDescription = desc
  End Sub

  Public ReadOnly Property TypeText() As String
    Get
      Return txtType.Text
    End Get
  End Property
  Public ReadOnly Property DescriptionText() As String
    Get
      Return txtDescription.Text
    End Get
  End Property
  Private Sub frmSubmissionType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    txtType.Text = mType
    txtDescription.Text = mDescription
  End Sub

  Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
    ' Trim makes a type of only spaces count as empty, and the form stays open with focus on the
    ' type box.
    If txtType.Text.Trim = "" Then
      MsgBox("You must enter a submission type if you wish to save this record. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
      txtType.Focus()
      Exit Sub
    End If
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
  End Sub

  Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
  End Sub

  Private Sub frmSelectTemplate_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.BottomDown)
  End Sub

End Class
