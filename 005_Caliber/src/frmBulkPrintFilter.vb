''' <summary>
''' A dialog that edits the BulkPrintSettings handed to the constructor and reports the result
''' through BulkSettings and GroupByTemplate. The constructor keeps the settings and two visibility
''' flags. Load copies the settings into the controls, and the CheckedChanged handlers keep
''' dependent options enabled or cleared. Continue writes the controls back and calls Save; only if
''' Save succeeds does it record the group choice and return OK. Paint picks a gradient from the
''' viewer type taken from the settings.
''' </summary>
Public Class frmBulkPrintFilter
  Private mMode As Common_Objects.ViewerSettings.ViewerTypes = 0
  Private bps As BulkPrintSettings

  Private bShowPrintBatch As Boolean = False
  Private bShowGroupByTemplate As Boolean = False
  Private bGroupByTemplate As Boolean = False

  Public ReadOnly Property BulkSettings As BulkPrintSettings
    Get
      Return bps
    End Get
  End Property

  Public ReadOnly Property GroupByTemplate As Boolean
    Get
      Return bGroupByTemplate
    End Get
  End Property

  Public Sub New(bSet As BulkPrintSettings, bShowBatchOption As Boolean, bShowGroup As Boolean)
    InitializeComponent()

    Me.Icon = SharedObjects.Globals.Favicon

    bps = bSet

    mMode = bps.ViewerType

    bShowPrintBatch = bShowBatchOption
    pbHelp.Visible = bShowBatchOption
    bShowGroupByTemplate = bShowGroup
  End Sub
  Private Sub frmBulkPrintFilter_Load(sender As Object, e As EventArgs) Handles Me.Load
    ' CheckedChanged fires only when the value actually changes, so if the stored value matches
    ' the designer default, the enabled states come from the designer.
    chkSaveToOneDocument.Checked = bps.SaveToOneDocument

    ' Format, save-only, all and email options are loaded only in one-document mode; otherwise
    ' those controls keep their designer values.
    If bps.SaveToOneDocument = True Then
      cboSaveFormat.SelectedIndex = bps.DocumentType
      chkSaveOnly.Checked = bps.SaveOnly
      chkAll.Checked = bps.PrintAll
      ' Sending emails depends on save-only, the same rule that chkSaveOnly_CheckedChanged
      ' enforces.
      chkSendEmails.Enabled = chkSaveOnly.Checked
      If chkSendEmails.Enabled Then
        chkSendEmails.Checked = bps.SendEmails
      Else
        chkSendEmails.Checked = False
      End If
    End If

    ' Edit-before-sending and one-document mode exclude each other, so a stored True/True pair
    ' loads unchecked.
    chkEditBeforeSending.Checked = bps.EditBeforeSending And bps.SaveToOneDocument = False
    chkPrintLabels.Checked = bps.PrintLabels
    chkPrintBatch.Checked = bps.BatchPrint

    If bShowGroupByTemplate Then
      chkGroupByTemplate.Visible = True
      ' The form grows to make room for the group-by checkbox.
      Me.Size = New System.Drawing.Size(244, 303)
    End If

    ' The hidden batch option is also unchecked, so Continue stores BatchPrint as False.
    If bShowPrintBatch = False Then
      chkPrintBatch.Visible = False
      chkPrintBatch.Checked = False
    End If
  End Sub
  Private Sub chkSaveToOneDocument_CheckedChanged(sender As Object, e As EventArgs) Handles chkSaveToOneDocument.CheckedChanged
    cboSaveFormat.Enabled = chkSaveToOneDocument.Checked
    chkSaveOnly.Enabled = chkSaveToOneDocument.Checked
    chkAll.Enabled = chkSaveToOneDocument.Checked
    chkEditBeforeSending.Enabled = Not chkSaveToOneDocument.Checked
    ' The batch option's enabled state is changed only while it is visible.
    If chkPrintBatch.Visible Then
      chkPrintBatch.Enabled = chkSaveToOneDocument.Checked
    End If

    If chkSaveToOneDocument.Checked Then
      chkEditBeforeSending.Checked = False
    End If

  End Sub

  Private Sub frmBulkPrintFilter_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
    Dim gType As ThemeTools.Functions.GradientTypes = ThemeTools.Functions.GradientTypes.Vertical_Center
    ' Viewer types not listed here keep Vertical_Center.
    Select Case mMode
      Case Common_Objects.ViewerSettings.ViewerTypes.Arc
        gType = ThemeTools.Functions.GradientTypes.Vertical_Bottom
      Case Common_Objects.ViewerSettings.ViewerTypes.Borrower
        gType = ThemeTools.Functions.GradientTypes.Vertical_Center
      Case Common_Objects.ViewerSettings.ViewerTypes.MCB
        gType = ThemeTools.Functions.GradientTypes.Vertical_Top
      Case Common_Objects.ViewerSettings.ViewerTypes.Hydra
        gType = ThemeTools.Functions.GradientTypes.Vertical_Mid
    End Select
    ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, gType)
  End Sub

  Private Sub btnContinue_Click(sender As Object, e As EventArgs) Handles btnContinue.Click
    bps.SaveToOneDocument = chkSaveToOneDocument.Checked

    bps.BatchPrint = chkPrintBatch.Checked

    If chkSendEmails.Enabled Then
      bps.SendEmails = chkSendEmails.Checked
    Else
      bps.SendEmails = False
    End If

    ' Outside one-document mode, the document type is fixed to PDF and save-only and print-all are
    ' cleared, whatever the controls show.
    If bps.SaveToOneDocument Then
      bps.DocumentType = cboSaveFormat.SelectedIndex
      bps.SaveOnly = chkSaveOnly.Checked
      bps.PrintAll = chkAll.Checked
    Else
      bps.DocumentType = AlmeVo.Enums.DocumentMergeTypes.PDF
      bps.SaveOnly = False
      bps.PrintAll = False
    End If
    bps.EditBeforeSending = chkEditBeforeSending.Checked
    bps.PrintLabels = chkPrintLabels.Checked
    Dim msg As String = ""
    ' If Save fails, the message is shown and the dialog stays open without changing DialogResult
    ' or the group flag.
    If bps.Save(msg) = False Then
      MsgBox(msg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
      Exit Sub
    End If

    bGroupByTemplate = chkGroupByTemplate.Checked

    ' Setting DialogResult closes the dialog when it is shown modally.
    Me.DialogResult = DialogResult.OK
  End Sub

  Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
    Me.DialogResult = DialogResult.Cancel
  End Sub

  Private Sub pbHelp_Click(sender As Object, e As EventArgs) Handles pbHelp.Click
    ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
  End Sub

  Private Sub chkSaveOnly_CheckedChanged(sender As Object, e As EventArgs) Handles chkSaveOnly.CheckedChanged
    chkSendEmails.Enabled = chkSaveOnly.Checked
    ' Unchecking save-only also clears send emails, so Continue stores False.
    If chkSaveOnly.Checked = False Then
      chkSendEmails.Checked = False
    End If
  End Sub
End Class
