<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmClientSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClientSelect))
        Me.clbClients = New ControlsLib.TGCheckedListBox()
        Me.Button1 = New ControlsLib.DJButton()
        Me.btnOK = New ControlsLib.DJButton()
        Me.lblPrompt = New System.Windows.Forms.Label()
        Me.chkCheckAll = New ControlsLib.TGCheckBox()
        Me.chkUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkCentralDisbursing1 = New ControlsLib.TGCheckBox()
        Me.chkTreatCDAsStandard = New ControlsLib.TGCheckBox()
        Me.lblThreshold = New System.Windows.Forms.Label()
        Me.btnEditThreshold = New ControlsLib.DJButton()
        Me.txtThreshold = New ControlsLib.DecimalTextBox()
        CType(Me.clbClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCentralDisbursing1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCentralDisbursing1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTreatCDAsStandard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTreatCDAsStandard.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEditThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtThreshold.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.clbClients.Location = New System.Drawing.Point(15, 34)
        Me.clbClients.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.clbClients.Name = "clbClients"
        Me.clbClients.Size = New System.Drawing.Size(678, 558)
        Me.clbClients.Sorted = False
        Me.clbClients.TabIndex = 0
        Me.clbClients.ThreeDCheckBoxes = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.ImageKey = ""
        Me.Button1.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.Button1.Location = New System.Drawing.Point(599, 632)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(94, 29)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Cancel"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.Button1.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.ImageKey = ""
        Me.btnOK.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnOK.Location = New System.Drawing.Point(526, 632)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(65, 29)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'lblPrompt
        '
        Me.lblPrompt.AutoSize = True
        Me.lblPrompt.BackColor = System.Drawing.Color.Transparent
        Me.lblPrompt.Location = New System.Drawing.Point(15, 14)
        Me.lblPrompt.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(257, 17)
        Me.lblPrompt.TabIndex = 3
        Me.lblPrompt.Text = "Select Clients to Include in Verification File"
        '
        'chkCheckAll
        '
        Me.chkCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAll.AutoCheck = False
        Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.EditValue = True
        Me.chkCheckAll.Location = New System.Drawing.Point(19, 604)
        Me.chkCheckAll.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAll.Properties.Caption = "Check All"
        Me.chkCheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAll.Size = New System.Drawing.Size(91, 20)
        Me.chkCheckAll.TabIndex = 4
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAll.AutoCheck = False
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(19, 628)
        Me.chkUncheckAll.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUncheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAll.Size = New System.Drawing.Size(108, 20)
        Me.chkUncheckAll.TabIndex = 5
        Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkUncheckAll.UseVisualStyleBackColor = False
        '
        'chkCentralDisbursing1
        '
        Me.chkCentralDisbursing1.AutoCheck = False
        Me.chkCentralDisbursing1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCentralDisbursing1.Location = New System.Drawing.Point(149, 628)
        Me.chkCentralDisbursing1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkCentralDisbursing1.Name = "chkCentralDisbursing1"
        Me.chkCentralDisbursing1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCentralDisbursing1.Properties.Appearance.Options.UseBackColor = True
        Me.chkCentralDisbursing1.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCentralDisbursing1.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCentralDisbursing1.Properties.Caption = "Output 1099's for Central Disbursing"
        Me.chkCentralDisbursing1.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCentralDisbursing1.Size = New System.Drawing.Size(270, 20)
        Me.chkCentralDisbursing1.TabIndex = 6
        Me.chkCentralDisbursing1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkCentralDisbursing1.UseVisualStyleBackColor = False
        Me.chkCentralDisbursing1.Visible = False
        '
        'chkTreatCDAsStandard
        '
        Me.chkTreatCDAsStandard.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkTreatCDAsStandard.AutoCheck = False
        Me.chkTreatCDAsStandard.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTreatCDAsStandard.Location = New System.Drawing.Point(149, 604)
        Me.chkTreatCDAsStandard.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkTreatCDAsStandard.Name = "chkTreatCDAsStandard"
        Me.chkTreatCDAsStandard.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkTreatCDAsStandard.Properties.Appearance.Options.UseBackColor = True
        Me.chkTreatCDAsStandard.Properties.Appearance.Options.UseTextOptions = True
        Me.chkTreatCDAsStandard.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkTreatCDAsStandard.Properties.Caption = "Treat Central Disbursing Invoices as Standard Invoices"
        Me.chkTreatCDAsStandard.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkTreatCDAsStandard.Size = New System.Drawing.Size(378, 20)
        Me.chkTreatCDAsStandard.TabIndex = 7
        Me.chkTreatCDAsStandard.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkTreatCDAsStandard.UseVisualStyleBackColor = False
        Me.chkTreatCDAsStandard.Visible = False
        '
        'lblThreshold
        '
        Me.lblThreshold.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblThreshold.AutoSize = True
        Me.lblThreshold.BackColor = System.Drawing.Color.Transparent
        Me.lblThreshold.Location = New System.Drawing.Point(367, 14)
        Me.lblThreshold.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblThreshold.Name = "lblThreshold"
        Me.lblThreshold.Size = New System.Drawing.Size(136, 17)
        Me.lblThreshold.TabIndex = 8
        Me.lblThreshold.Text = "Default Threshold:  $"
        Me.lblThreshold.Visible = False
        '
        'btnEditThreshold
        '
        Me.btnEditThreshold.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditThreshold.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditThreshold.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditThreshold.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditThreshold.ImageKey = ""
        Me.btnEditThreshold.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnEditThreshold.Location = New System.Drawing.Point(641, 10)
        Me.btnEditThreshold.Margin = New System.Windows.Forms.Padding(4)
        Me.btnEditThreshold.Name = "btnEditThreshold"
        Me.btnEditThreshold.Size = New System.Drawing.Size(52, 25)
        Me.btnEditThreshold.TabIndex = 10
        Me.btnEditThreshold.Text = "Edit"
        Me.btnEditThreshold.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditThreshold.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditThreshold.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnEditThreshold.UseVisualStyleBackColor = False
        Me.btnEditThreshold.Visible = False
        '
        'txtThreshold
        '
        Me.txtThreshold.AcceptsReturn = False
        Me.txtThreshold.AllowNegative = False
        Me.txtThreshold.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtThreshold.AutoCompleteCustomSource = Nothing
        Me.txtThreshold.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtThreshold.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtThreshold.Enabled = False
        Me.txtThreshold.Location = New System.Drawing.Point(500, 11)
        Me.txtThreshold.MaximumDecimalPlaces = 2147483647
        Me.txtThreshold.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtThreshold.Name = "txtThreshold"
        Me.txtThreshold.PasswordChar = ""
        Me.txtThreshold.ShortCutsEnabled = False
        Me.txtThreshold.Size = New System.Drawing.Size(124, 22)
        Me.txtThreshold.TabIndex = 9
        Me.txtThreshold.TabStop = False
        Me.txtThreshold.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtThreshold.Visible = False
        '
        'frmClientSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(708, 676)
        Me.Controls.Add(Me.btnEditThreshold)
        Me.Controls.Add(Me.txtThreshold)
        Me.Controls.Add(Me.lblThreshold)
        Me.Controls.Add(Me.chkTreatCDAsStandard)
        Me.Controls.Add(Me.chkCentralDisbursing1)
        Me.Controls.Add(Me.chkUncheckAll)
        Me.Controls.Add(Me.chkCheckAll)
        Me.Controls.Add(Me.lblPrompt)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.clbClients)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "frmClientSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Select Clients"
        CType(Me.clbClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCentralDisbursing1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCentralDisbursing1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTreatCDAsStandard.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTreatCDAsStandard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEditThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtThreshold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents clbClients As ControlsLib.TGCheckedListBox
    Friend WithEvents Button1 As ControlsLib.DJButton
    Friend WithEvents btnOK As ControlsLib.DJButton
    Friend WithEvents lblPrompt As System.Windows.Forms.Label
    Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCentralDisbursing1 As ControlsLib.TGCheckBox
    Friend WithEvents chkTreatCDAsStandard As ControlsLib.TGCheckBox
    Friend WithEvents lblThreshold As Label
    Friend WithEvents txtThreshold As ControlsLib.DecimalTextBox
    Private WithEvents btnEditThreshold As ControlsLib.DJButton
End Class
