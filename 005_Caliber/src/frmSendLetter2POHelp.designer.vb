<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSendLetter2POHelp
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSendLetter2POHelp))
        Me.btnClose = New ControlsLib.DJButton()
        Me.lblHeader = New DevExpress.XtraEditors.LabelControl()
        Me.lblSaveAsBody = New DevExpress.XtraEditors.LabelControl()
        Me.lblSaveOnlyBody = New DevExpress.XtraEditors.LabelControl()
        Me.lblAllBody = New DevExpress.XtraEditors.LabelControl()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.chkSaveAsOne = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSaveOnly = New DevExpress.XtraEditors.CheckEdit()
        Me.CheckEdit1 = New DevExpress.XtraEditors.CheckEdit()
        Me.Label2 = New DevExpress.XtraEditors.LabelControl()
        Me.Label3 = New DevExpress.XtraEditors.LabelControl()
        Me.SeparatorControl1 = New DevExpress.XtraEditors.SeparatorControl()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSaveAsOne.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSaveOnly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SeparatorControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.Location = New System.Drawing.Point(285, 355)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 27)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'lblHeader
        '
        Me.lblHeader.Location = New System.Drawing.Point(12, 12)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(66, 13)
        Me.lblHeader.TabIndex = 1
        Me.lblHeader.Text = "Print Options:"
        '
        'lblSaveAsBody
        '
        Me.lblSaveAsBody.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSaveAsBody.Appearance.Image = CType(resources.GetObject("lblSaveAsBody.Appearance.Image"), System.Drawing.Image)
        Me.lblSaveAsBody.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSaveAsBody.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lblSaveAsBody.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblSaveAsBody.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.lblSaveAsBody.Location = New System.Drawing.Point(52, 91)
        Me.lblSaveAsBody.Name = "lblSaveAsBody"
        Me.lblSaveAsBody.Size = New System.Drawing.Size(300, 39)
        Me.lblSaveAsBody.TabIndex = 4
        Me.lblSaveAsBody.Text = "When this is checked, all of the letters sent by mail will be saved as a single fi" & _
    "le. Documents and emails will both be sent."
        '
        'lblSaveOnlyBody
        '
        Me.lblSaveOnlyBody.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSaveOnlyBody.Appearance.Image = CType(resources.GetObject("lblSaveOnlyBody.Appearance.Image"), System.Drawing.Image)
        Me.lblSaveOnlyBody.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lblSaveOnlyBody.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblSaveOnlyBody.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.lblSaveOnlyBody.Location = New System.Drawing.Point(52, 180)
        Me.lblSaveOnlyBody.Name = "lblSaveOnlyBody"
        Me.lblSaveOnlyBody.Size = New System.Drawing.Size(300, 26)
        Me.lblSaveOnlyBody.TabIndex = 5
        Me.lblSaveOnlyBody.Text = "Items with a Delivery Method of Mail will still be saved into a document as a loc" & _
    "al file."
        '
        'lblAllBody
        '
        Me.lblAllBody.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAllBody.Appearance.Image = CType(resources.GetObject("lblAllBody.Appearance.Image"), System.Drawing.Image)
        Me.lblAllBody.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lblAllBody.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblAllBody.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.lblAllBody.Location = New System.Drawing.Point(52, 274)
        Me.lblAllBody.Name = "lblAllBody"
        Me.lblAllBody.Size = New System.Drawing.Size(300, 39)
        Me.lblAllBody.TabIndex = 6
        Me.lblAllBody.Text = "When this option is checked, the document to be created as a local file will also" & _
    " include letters with a Delivery Method set to Email."
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Appearance.Image = CType(resources.GetObject("Label1.Appearance.Image"), System.Drawing.Image)
        Me.Label1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.Label1.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.Label1.Location = New System.Drawing.Point(52, 136)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(212, 20)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Documents and emails will both be sent."
        '
        'chkSaveAsOne
        '
        Me.chkSaveAsOne.EditValue = True
        Me.chkSaveAsOne.Location = New System.Drawing.Point(15, 66)
        Me.chkSaveAsOne.Name = "chkSaveAsOne"
        Me.chkSaveAsOne.Properties.Caption = "Save as one document"
        Me.chkSaveAsOne.Size = New System.Drawing.Size(135, 19)
        Me.chkSaveAsOne.TabIndex = 8
        '
        'chkSaveOnly
        '
        Me.chkSaveOnly.EditValue = True
        Me.chkSaveOnly.Location = New System.Drawing.Point(15, 155)
        Me.chkSaveOnly.Name = "chkSaveOnly"
        Me.chkSaveOnly.Properties.Caption = "Save Only (do not send)"
        Me.chkSaveOnly.Size = New System.Drawing.Size(145, 19)
        Me.chkSaveOnly.TabIndex = 9
        '
        'CheckEdit1
        '
        Me.CheckEdit1.EditValue = True
        Me.CheckEdit1.Location = New System.Drawing.Point(15, 250)
        Me.CheckEdit1.Name = "CheckEdit1"
        Me.CheckEdit1.Properties.Caption = "All (even emailed documents)"
        Me.CheckEdit1.Size = New System.Drawing.Size(181, 19)
        Me.CheckEdit1.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Appearance.Image = CType(resources.GetObject("Label2.Appearance.Image"), System.Drawing.Image)
        Me.Label2.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.Label2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.Label2.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.Label2.Location = New System.Drawing.Point(52, 218)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(300, 26)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "With this option checked, no items will be sent at all regardless of the Delivery" & _
    " Method."
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Appearance.Image = CType(resources.GetObject("Label3.Appearance.Image"), System.Drawing.Image)
        Me.Label3.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.Label3.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.Label3.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.Label3.Location = New System.Drawing.Point(52, 317)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(300, 26)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Documents and emails will both be sent unless 'Save Only (do not send)' is checke" & _
    "d."
        '
        'SeparatorControl1
        '
        Me.SeparatorControl1.Location = New System.Drawing.Point(12, 36)
        Me.SeparatorControl1.Name = "SeparatorControl1"
        Me.SeparatorControl1.Size = New System.Drawing.Size(343, 23)
        Me.SeparatorControl1.TabIndex = 13
        '
        'frmSendLetter2POHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(367, 390)
        Me.Controls.Add(Me.SeparatorControl1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CheckEdit1)
        Me.Controls.Add(Me.chkSaveOnly)
        Me.Controls.Add(Me.chkSaveAsOne)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblAllBody)
        Me.Controls.Add(Me.lblSaveOnlyBody)
        Me.Controls.Add(Me.lblSaveAsBody)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.btnClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(375, 420)
        Me.Name = "frmSendLetter2POHelp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print Options Help"
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSaveAsOne.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSaveOnly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SeparatorControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents lblHeader As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSaveAsBody As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSaveOnlyBody As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAllBody As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkSaveAsOne As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSaveOnly As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CheckEdit1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SeparatorControl1 As DevExpress.XtraEditors.SeparatorControl
End Class
