<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSelectAPParameters
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectAPParameters))
        Me.btnSelect = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.split = New System.Windows.Forms.SplitContainer()
        Me.chkClientAll = New ControlsLib.TGCheckBox()
        Me.btnUncheckAllClient = New ControlsLib.DJButton()
        Me.btnCheckAllClient = New ControlsLib.DJButton()
        Me.lblClients = New System.Windows.Forms.Label()
        Me.clbClients = New ControlsLib.TGCheckedListBox()
        Me.chkPayeeAll = New ControlsLib.TGCheckBox()
        Me.btnUncheckAllPayee = New ControlsLib.DJButton()
        Me.lblPayee = New System.Windows.Forms.Label()
        Me.btnCheckAllPayee = New ControlsLib.DJButton()
        Me.clbPayees = New ControlsLib.TGCheckedListBox()
        CType(Me.btnSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.split, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.split.Panel1.SuspendLayout()
        Me.split.Panel2.SuspendLayout()
        Me.split.SuspendLayout()
        CType(Me.chkClientAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUncheckAllClient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCheckAllClient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPayeeAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPayeeAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUncheckAllPayee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCheckAllPayee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbPayees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelect.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.ImageKey = ""
        Me.btnSelect.Location = New System.Drawing.Point(154, 393)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(75, 27)
        Me.btnSelect.TabIndex = 0
        Me.btnSelect.Text = "Select"
        Me.btnSelect.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.Location = New System.Drawing.Point(235, 393)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'split
        '
        Me.split.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.split.BackColor = System.Drawing.Color.Transparent
        Me.split.IsSplitterFixed = True
        Me.split.Location = New System.Drawing.Point(6, 9)
        Me.split.Name = "split"
        Me.split.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'split.Panel1
        '
        Me.split.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.split.Panel1.Controls.Add(Me.chkClientAll)
        Me.split.Panel1.Controls.Add(Me.btnUncheckAllClient)
        Me.split.Panel1.Controls.Add(Me.btnCheckAllClient)
        Me.split.Panel1.Controls.Add(Me.lblClients)
        Me.split.Panel1.Controls.Add(Me.clbClients)
        Me.split.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'split.Panel2
        '
        Me.split.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.split.Panel2.Controls.Add(Me.chkPayeeAll)
        Me.split.Panel2.Controls.Add(Me.btnUncheckAllPayee)
        Me.split.Panel2.Controls.Add(Me.lblPayee)
        Me.split.Panel2.Controls.Add(Me.btnCheckAllPayee)
        Me.split.Panel2.Controls.Add(Me.clbPayees)
        Me.split.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.split.Size = New System.Drawing.Size(304, 378)
        Me.split.SplitterDistance = 189
        Me.split.TabIndex = 2
        '
        'chkClientAll
        '
        Me.chkClientAll.AutoCheck = False
        Me.chkClientAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientAll.Location = New System.Drawing.Point(217, 0)
        Me.chkClientAll.Name = "chkClientAll"
        Me.chkClientAll.Properties.Caption = "All Clients"
        Me.chkClientAll.Size = New System.Drawing.Size(77, 19)
        Me.chkClientAll.TabIndex = 4
        Me.chkClientAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientAll.UseVisualStyleBackColor = False
        '
        'btnUncheckAllClient
        '
        Me.btnUncheckAllClient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUncheckAllClient.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUncheckAllClient.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUncheckAllClient.Image = CType(resources.GetObject("btnUncheckAllClient.Image"), System.Drawing.Image)
        Me.btnUncheckAllClient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUncheckAllClient.ImageKey = ""
        Me.btnUncheckAllClient.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnUncheckAllClient.Location = New System.Drawing.Point(90, 162)
        Me.btnUncheckAllClient.Name = "btnUncheckAllClient"
        Me.btnUncheckAllClient.Size = New System.Drawing.Size(91, 24)
        Me.btnUncheckAllClient.TabIndex = 3
        Me.btnUncheckAllClient.Text = "Uncheck All"
        Me.btnUncheckAllClient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUncheckAllClient.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnUncheckAllClient.UseVisualStyleBackColor = False
        '
        'btnCheckAllClient
        '
        Me.btnCheckAllClient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCheckAllClient.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCheckAllClient.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCheckAllClient.Image = CType(resources.GetObject("btnCheckAllClient.Image"), System.Drawing.Image)
        Me.btnCheckAllClient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCheckAllClient.ImageKey = ""
        Me.btnCheckAllClient.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCheckAllClient.Location = New System.Drawing.Point(6, 162)
        Me.btnCheckAllClient.Name = "btnCheckAllClient"
        Me.btnCheckAllClient.Size = New System.Drawing.Size(78, 24)
        Me.btnCheckAllClient.TabIndex = 2
        Me.btnCheckAllClient.Text = "Check All"
        Me.btnCheckAllClient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCheckAllClient.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCheckAllClient.UseVisualStyleBackColor = False
        '
        'lblClients
        '
        Me.lblClients.AutoSize = True
        Me.lblClients.Location = New System.Drawing.Point(6, 3)
        Me.lblClients.Name = "lblClients"
        Me.lblClients.Size = New System.Drawing.Size(39, 13)
        Me.lblClients.TabIndex = 1
        Me.lblClients.Text = "Clients"
        '
        'clbClients
        '
        Me.clbClients.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbClients.CheckOnClick = True
        Me.clbClients.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbClients.FormattingEnabled = False
        Me.clbClients.Location = New System.Drawing.Point(6, 19)
        Me.clbClients.Name = "clbClients"
        Me.clbClients.Size = New System.Drawing.Size(293, 137)
        Me.clbClients.TabIndex = 0
        '
        'chkPayeeAll
        '
        Me.chkPayeeAll.AutoCheck = False
        Me.chkPayeeAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPayeeAll.Location = New System.Drawing.Point(217, 0)
        Me.chkPayeeAll.Name = "chkPayeeAll"
        Me.chkPayeeAll.Properties.Caption = "All Payees"
        Me.chkPayeeAll.Size = New System.Drawing.Size(76, 19)
        Me.chkPayeeAll.TabIndex = 5
        Me.chkPayeeAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPayeeAll.UseVisualStyleBackColor = False
        '
        'btnUncheckAllPayee
        '
        Me.btnUncheckAllPayee.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUncheckAllPayee.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUncheckAllPayee.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUncheckAllPayee.Image = CType(resources.GetObject("btnUncheckAllPayee.Image"), System.Drawing.Image)
        Me.btnUncheckAllPayee.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUncheckAllPayee.ImageKey = ""
        Me.btnUncheckAllPayee.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnUncheckAllPayee.Location = New System.Drawing.Point(90, 158)
        Me.btnUncheckAllPayee.Name = "btnUncheckAllPayee"
        Me.btnUncheckAllPayee.Size = New System.Drawing.Size(91, 24)
        Me.btnUncheckAllPayee.TabIndex = 4
        Me.btnUncheckAllPayee.Text = "Uncheck All"
        Me.btnUncheckAllPayee.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUncheckAllPayee.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnUncheckAllPayee.UseVisualStyleBackColor = False
        '
        'lblPayee
        '
        Me.lblPayee.AutoSize = True
        Me.lblPayee.Location = New System.Drawing.Point(6, 3)
        Me.lblPayee.Name = "lblPayee"
        Me.lblPayee.Size = New System.Drawing.Size(42, 13)
        Me.lblPayee.TabIndex = 4
        Me.lblPayee.Text = "Payees"
        '
        'btnCheckAllPayee
        '
        Me.btnCheckAllPayee.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCheckAllPayee.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCheckAllPayee.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCheckAllPayee.Image = CType(resources.GetObject("btnCheckAllPayee.Image"), System.Drawing.Image)
        Me.btnCheckAllPayee.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCheckAllPayee.ImageKey = ""
        Me.btnCheckAllPayee.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCheckAllPayee.Location = New System.Drawing.Point(6, 158)
        Me.btnCheckAllPayee.Name = "btnCheckAllPayee"
        Me.btnCheckAllPayee.Size = New System.Drawing.Size(78, 24)
        Me.btnCheckAllPayee.TabIndex = 3
        Me.btnCheckAllPayee.Text = "Check All"
        Me.btnCheckAllPayee.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCheckAllPayee.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCheckAllPayee.UseVisualStyleBackColor = False
        '
        'clbPayees
        '
        Me.clbPayees.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbPayees.CheckOnClick = True
        Me.clbPayees.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbPayees.FormattingEnabled = False
        Me.clbPayees.Location = New System.Drawing.Point(6, 19)
        Me.clbPayees.Name = "clbPayees"
        Me.clbPayees.Size = New System.Drawing.Size(293, 133)
        Me.clbPayees.TabIndex = 1
        '
        'frmSelectAPParameters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(317, 426)
        Me.Controls.Add(Me.split)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSelect)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectAPParameters"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Parameters"
        CType(Me.btnSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.split.Panel1.ResumeLayout(False)
        Me.split.Panel1.PerformLayout()
        Me.split.Panel2.ResumeLayout(False)
        Me.split.Panel2.PerformLayout()
        CType(Me.split, System.ComponentModel.ISupportInitialize).EndInit()
        Me.split.ResumeLayout(False)
        CType(Me.chkClientAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUncheckAllClient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCheckAllClient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPayeeAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPayeeAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUncheckAllPayee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCheckAllPayee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbPayees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSelect As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents split As System.Windows.Forms.SplitContainer
    Friend WithEvents clbClients As ControlsLib.TGCheckedListBox
    Friend WithEvents clbPayees As ControlsLib.TGCheckedListBox
    Friend WithEvents btnUncheckAllClient As ControlsLib.DJButton
    Friend WithEvents btnCheckAllClient As ControlsLib.DJButton
    Friend WithEvents lblClients As System.Windows.Forms.Label
    Friend WithEvents btnUncheckAllPayee As ControlsLib.DJButton
    Friend WithEvents lblPayee As System.Windows.Forms.Label
    Friend WithEvents btnCheckAllPayee As ControlsLib.DJButton
    Friend WithEvents chkClientAll As ControlsLib.TGCheckBox
    Friend WithEvents chkPayeeAll As ControlsLib.TGCheckBox
End Class
