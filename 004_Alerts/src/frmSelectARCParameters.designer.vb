<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectARCParameters
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectARCParameters))
        Me.clbClients = New ControlsLib.TGCheckedListBox()
        Me.chkClientAll = New ControlsLib.TGCheckBox()
        Me.lblClients = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnUncheckAllClient = New ControlsLib.DJButton()
        Me.btnCheckAllClient = New ControlsLib.DJButton()
        CType(Me.clbClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUncheckAllClient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCheckAllClient, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'clbClients
        '
        Me.clbClients.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.clbClients.CheckOnClick = True
        Me.clbClients.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbClients.FormattingEnabled = False
        Me.clbClients.IntegralHeight = False
        Me.clbClients.Location = New System.Drawing.Point(12, 25)
        Me.clbClients.Name = "clbClients"
        Me.clbClients.Size = New System.Drawing.Size(325, 345)
        Me.clbClients.Sorted = False
        Me.clbClients.TabIndex = 9
        Me.clbClients.ThreeDCheckBoxes = False
        '
        'chkClientAll
        '
        Me.chkClientAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkClientAll.AutoCheck = False
        Me.chkClientAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientAll.Location = New System.Drawing.Point(260, 6)
        Me.chkClientAll.Name = "chkClientAll"
        Me.chkClientAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkClientAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkClientAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkClientAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkClientAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkClientAll.Properties.AutoHeight = False
        Me.chkClientAll.Properties.Caption = "All Clients"
        Me.chkClientAll.Size = New System.Drawing.Size(77, 19)
        Me.chkClientAll.TabIndex = 8
        Me.chkClientAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientAll.UseVisualStyleBackColor = False
        '
        'lblClients
        '
        Me.lblClients.AutoSize = True
        Me.lblClients.BackColor = System.Drawing.Color.Transparent
        Me.lblClients.Location = New System.Drawing.Point(12, 9)
        Me.lblClients.Name = "lblClients"
        Me.lblClients.Size = New System.Drawing.Size(39, 13)
        Me.lblClients.TabIndex = 7
        Me.lblClients.Text = "Clients"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Appearance.Options.UseTextOptions = True
        Me.btnCancel.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(262, 376)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 27)
        Me.btnCancel.TabIndex = 16
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Appearance.Options.UseTextOptions = True
        Me.btnSave.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(181, 376)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 27)
        Me.btnSave.TabIndex = 15
        Me.btnSave.Text = "Select"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnUncheckAllClient
        '
        Me.btnUncheckAllClient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUncheckAllClient.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnUncheckAllClient.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUncheckAllClient.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUncheckAllClient.Image = CType(resources.GetObject("btnUncheckAllClient.Image"), System.Drawing.Image)
        Me.btnUncheckAllClient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUncheckAllClient.ImageKey = ""
        Me.btnUncheckAllClient.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnUncheckAllClient.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnUncheckAllClient.Location = New System.Drawing.Point(86, 377)
        Me.btnUncheckAllClient.Name = "btnUncheckAllClient"
        Me.btnUncheckAllClient.Size = New System.Drawing.Size(91, 24)
        Me.btnUncheckAllClient.TabIndex = 18
        Me.btnUncheckAllClient.Text = "Uncheck All"
        Me.btnUncheckAllClient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUncheckAllClient.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUncheckAllClient.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnUncheckAllClient.UseVisualStyleBackColor = False
        '
        'btnCheckAllClient
        '
        Me.btnCheckAllClient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCheckAllClient.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnCheckAllClient.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCheckAllClient.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCheckAllClient.Image = CType(resources.GetObject("btnCheckAllClient.Image"), System.Drawing.Image)
        Me.btnCheckAllClient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCheckAllClient.ImageKey = ""
        Me.btnCheckAllClient.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCheckAllClient.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCheckAllClient.Location = New System.Drawing.Point(12, 377)
        Me.btnCheckAllClient.Name = "btnCheckAllClient"
        Me.btnCheckAllClient.Size = New System.Drawing.Size(78, 24)
        Me.btnCheckAllClient.TabIndex = 17
        Me.btnCheckAllClient.Text = "Check All"
        Me.btnCheckAllClient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCheckAllClient.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCheckAllClient.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCheckAllClient.UseVisualStyleBackColor = False
        '
        'frmSelectARCParameters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(349, 411)
        Me.Controls.Add(Me.btnUncheckAllClient)
        Me.Controls.Add(Me.btnCheckAllClient)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.clbClients)
        Me.Controls.Add(Me.chkClientAll)
        Me.Controls.Add(Me.lblClients)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectARCParameters"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Parameters"
        CType(Me.clbClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUncheckAllClient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCheckAllClient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents clbClients As ControlsLib.TGCheckedListBox
    Friend WithEvents chkClientAll As ControlsLib.TGCheckBox
    Friend WithEvents lblClients As Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnUncheckAllClient As ControlsLib.DJButton
    Friend WithEvents btnCheckAllClient As ControlsLib.DJButton
End Class
