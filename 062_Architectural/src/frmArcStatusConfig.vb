' Edits the text and kind (approval, rejection or standard) of an ArcStatusType in a dialog. Each
' constructor loads an object into the text box and radio buttons; Save writes them back, persists
' through ArcStatusType.Save and closes with OK only on success, while Cancel closes with Cancel.
' The edited object is exposed through ArcStatType.
Imports ArcClasses
Imports ArcClasses.ArcStatusType
Imports AlmeVo.Globals
Imports SharedObjects.Globals
Imports System.Windows.Forms

Public Class frmArcStatusConfig

   ''' <summary>
   ''' Works on the object passed in, so edits made on Save reach that caller's instance.
   ''' </summary>
   Public Sub New(ByVal arcS As ArcStatusType)

      ' This call is required by the Windows Form Designer.
      InitializeComponent()
      Me.Icon = Favicon
      ' Add any initialization after the InitializeComponent() call.
      mArcStatusType = arcS
      Me.txtStatusText.Text = mArcStatusType.StatusText
      ' A StatusType outside the three kinds checks no radio button, and Save then leaves
      ' StatusType unchanged.
      If mArcStatusType.StatusType = ArcStatusTypes.ApprovalStatus Then
         Me.rdoApproval.Checked = True
      ElseIf mArcStatusType.StatusType = ArcStatusTypes.RejectionStatus Then
         Me.rdoRejection.Checked = True
      ElseIf mArcStatusType.StatusType = ArcStatusTypes.StandardStatus Then
         Me.rdoStandard.Checked = True
      End If
   End Sub
   ''' <summary>
   ''' A new status defaults to standard so one radio button is always checked.
   ''' </summary>
   Public Sub New()

      ' This call is required by the Windows Form Designer.
      InitializeComponent()
      Me.Icon = Favicon
      ' Add any initialization after the InitializeComponent() call.
      mArcStatusType = New ArcStatusType
      mArcStatusType.StatusType = ArcStatusTypes.StandardStatus
      Me.rdoStandard.Checked = True
   End Sub

   Private mArcStatusType As ArcStatusType = Nothing
   ''' <summary>
   ''' Setting this refreshes neither the text box nor the radio buttons; only Load re-syncs the
   ''' radio buttons.
   ''' </summary>
   Public Property ArcStatType As ArcStatusType
      Get
         Return mArcStatusType
      End Get
      Set(ByVal value As ArcStatusType)
         mArcStatusType = value
      End Set
   End Property


   Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
      ' Empty or whitespace-only text is refused and the dialog stays open.
      If Me.txtStatusText.Text.Trim = "" Then
         MsgBox("You must enter a text for this status before proceeding.", MsgBoxStyle.Information, gBrandName)
         Exit Sub
      End If
      ' The object is changed before Save runs, so a failed Save still leaves the new text and
      ' kind on it.
      mArcStatusType.StatusText = Me.txtStatusText.Text.Trim
      If Me.rdoApproval.Checked Then
         mArcStatusType.StatusType = ArcStatusTypes.ApprovalStatus
      ElseIf Me.rdoRejection.Checked Then
         mArcStatusType.StatusType = ArcStatusTypes.RejectionStatus
      ElseIf Me.rdoStandard.Checked Then
         mArcStatusType.StatusType = ArcStatusTypes.StandardStatus
      End If

      Dim Outmsg As String = ""
      ' On failure the message in Outmsg is shown and DialogResult stays unset, keeping the dialog
      ' open for another try.
      If mArcStatusType.Save(Outmsg) = False Then
         MsgBox(Outmsg, MsgBoxStyle.Exclamation, gBrandName)
         Exit Sub
      End If
      Me.DialogResult = Windows.Forms.DialogResult.OK
   End Sub

   Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
      Me.DialogResult = Windows.Forms.DialogResult.Cancel
   End Sub

   ''' <summary>
   ''' Re-applies the radio selection so an object set through ArcStatType before showing is
   ''' reflected.
   ''' </summary>
   Private Sub frmArcStatusConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      If mArcStatusType.StatusType = ArcStatusTypes.ApprovalStatus Then
         Me.rdoApproval.Checked = True
      ElseIf mArcStatusType.StatusType = ArcStatusTypes.RejectionStatus Then
         Me.rdoRejection.Checked = True
      ElseIf mArcStatusType.StatusType = ArcStatusTypes.StandardStatus Then
         Me.rdoStandard.Checked = True
      End If
   End Sub

   Private Sub frmArcStatusConfig_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
      ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.BackwardDiagonal)
   End Sub
End Class
