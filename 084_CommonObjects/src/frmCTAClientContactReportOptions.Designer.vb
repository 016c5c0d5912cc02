<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCTAClientContactReportOptions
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCTAClientContactReportOptions))
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnOK = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnUncheckAllClient = New ControlsLib.DJButton()
        Me.btnCheckAllClient = New ControlsLib.DJButton()
        Me.clbClients = New ControlsLib.TGCheckedListBox()
        Me.chkClientAll = New ControlsLib.TGCheckBox()
        Me.lblClients = New System.Windows.Forms.Label()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUncheckAllClient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCheckAllClient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(314, 410)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.ImageKey = ""
        Me.btnOK.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(265, 410)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(43, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        '
        'btnUncheckAllClient
        '
        Me.btnUncheckAllClient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUncheckAllClient.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnUncheckAllClient.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUncheckAllClient.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUncheckAllClient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUncheckAllClient.ImageKey = ""
        Me.btnUncheckAllClient.ImageOptions.Image = CType(resources.GetObject("btnUncheckAllClient.ImageOptions.Image"), System.Drawing.Image)
        Me.btnUncheckAllClient.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnUncheckAllClient.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnUncheckAllClient.Location = New System.Drawing.Point(86, 375)
        Me.btnUncheckAllClient.Name = "btnUncheckAllClient"
        Me.btnUncheckAllClient.Size = New System.Drawing.Size(91, 24)
        Me.btnUncheckAllClient.TabIndex = 23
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
        Me.btnCheckAllClient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCheckAllClient.ImageKey = ""
        Me.btnCheckAllClient.ImageOptions.Image = CType(resources.GetObject("btnCheckAllClient.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCheckAllClient.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCheckAllClient.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCheckAllClient.Location = New System.Drawing.Point(12, 375)
        Me.btnCheckAllClient.Name = "btnCheckAllClient"
        Me.btnCheckAllClient.Size = New System.Drawing.Size(78, 24)
        Me.btnCheckAllClient.TabIndex = 22
        Me.btnCheckAllClient.Text = "Check All"
        Me.btnCheckAllClient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCheckAllClient.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCheckAllClient.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCheckAllClient.UseVisualStyleBackColor = False
        '
        'clbClients
        '
        Me.clbClients.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbClients.CheckOnClick = True
        Me.clbClients.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbClients.FormattingEnabled = False
        Me.clbClients.IntegralHeight = False
        Me.clbClients.Location = New System.Drawing.Point(12, 23)
        Me.clbClients.Name = "clbClients"
        Me.clbClients.Size = New System.Drawing.Size(341, 345)
        Me.clbClients.Sorted = False
        Me.clbClients.TabIndex = 21
        Me.clbClients.ThreeDCheckBoxes = False
        '
        'chkClientAll
        '
        Me.chkClientAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkClientAll.AutoCheck = False
        Me.chkClientAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientAll.Location = New System.Drawing.Point(276, 4)
        Me.chkClientAll.Name = "chkClientAll"
        Me.chkClientAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkClientAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkClientAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkClientAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkClientAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkClientAll.Properties.AutoHeight = False
        Me.chkClientAll.Properties.Caption = "All Clients"
        Me.chkClientAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkClientAll.Size = New System.Drawing.Size(77, 19)
        Me.chkClientAll.TabIndex = 20
        Me.chkClientAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientAll.UseVisualStyleBackColor = False
        '
        'lblClients
        '
        Me.lblClients.AutoSize = True
        Me.lblClients.BackColor = System.Drawing.Color.Transparent
        Me.lblClients.Location = New System.Drawing.Point(12, 7)
        Me.lblClients.Name = "lblClients"
        Me.lblClients.Size = New System.Drawing.Size(39, 13)
        Me.lblClients.TabIndex = 19
        Me.lblClients.Text = "Clients"
        '
        'frmCTAClientContactReportOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(376, 438)
        Me.Controls.Add(Me.btnUncheckAllClient)
        Me.Controls.Add(Me.btnCheckAllClient)
        Me.Controls.Add(Me.clbClients)
        Me.Controls.Add(Me.chkClientAll)
        Me.Controls.Add(Me.lblClients)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("frmCTAClientContactReportOptions.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmCTAClientContactReportOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Report Options"
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUncheckAllClient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCheckAllClient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents btnCancel As ControlsLib.DJButton
    Public WithEvents btnOK As ControlsLib.DJButton
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnUncheckAllClient As ControlsLib.DJButton
    Friend WithEvents btnCheckAllClient As ControlsLib.DJButton
    Friend WithEvents clbClients As ControlsLib.TGCheckedListBox
    Friend WithEvents chkClientAll As ControlsLib.TGCheckBox
    Friend WithEvents lblClients As Label
End Class
