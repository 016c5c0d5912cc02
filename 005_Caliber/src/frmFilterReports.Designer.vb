<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmFilterReports
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFilterReports))
        Me.txtTitle = New ControlsLib.DJTextBox()
        Me.chkShowFilters = New ControlsLib.TGCheckBox()
        Me.chkShowDate = New ControlsLib.TGCheckBox()
        Me.chkShowRecordCount = New ControlsLib.TGCheckBox()
        Me.chkTitle = New ControlsLib.TGCheckBox()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        Me.chkLandscape = New ControlsLib.TGCheckBox()
        Me.ToolStrip1 = New ControlsLib.DJToolStrip()
        Me.tsbOpenReport = New System.Windows.Forms.ToolStripButton()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowFilters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowFilters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowRecordCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowRecordCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLandscape, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLandscape.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTitle
        '
        Me.txtTitle.AcceptsReturn = False
        Me.txtTitle.AutoCompleteCustomSource = Nothing
        Me.txtTitle.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTitle.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtTitle.EditValue = "Violation Report"
        Me.txtTitle.Location = New System.Drawing.Point(10, 52)
        Me.txtTitle.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.PasswordChar = ""
        Me.txtTitle.ShortCutsEnabled = False
        Me.txtTitle.Size = New System.Drawing.Size(169, 20)
        Me.txtTitle.TabIndex = 2
        Me.txtTitle.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'chkShowFilters
        '
        Me.chkShowFilters.AutoCheck = False
        Me.chkShowFilters.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowFilters.EditValue = True
        Me.chkShowFilters.Location = New System.Drawing.Point(10, 127)
        Me.chkShowFilters.Name = "chkShowFilters"
        Me.chkShowFilters.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowFilters.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowFilters.Properties.Caption = "Show Filter Settings on Report"
        Me.chkShowFilters.Size = New System.Drawing.Size(169, 19)
        Me.chkShowFilters.TabIndex = 5
        Me.chkShowFilters.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowFilters.UseVisualStyleBackColor = False
        '
        'chkShowDate
        '
        Me.chkShowDate.AutoCheck = False
        Me.chkShowDate.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowDate.EditValue = True
        Me.chkShowDate.Location = New System.Drawing.Point(10, 80)
        Me.chkShowDate.Name = "chkShowDate"
        Me.chkShowDate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowDate.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowDate.Properties.Caption = "Show Today's Date"
        Me.chkShowDate.Size = New System.Drawing.Size(119, 19)
        Me.chkShowDate.TabIndex = 3
        Me.chkShowDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowDate.UseVisualStyleBackColor = False
        '
        'chkShowRecordCount
        '
        Me.chkShowRecordCount.AutoCheck = False
        Me.chkShowRecordCount.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowRecordCount.EditValue = True
        Me.chkShowRecordCount.Location = New System.Drawing.Point(10, 104)
        Me.chkShowRecordCount.Name = "chkShowRecordCount"
        Me.chkShowRecordCount.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowRecordCount.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowRecordCount.Properties.Caption = "Show Record Count"
        Me.chkShowRecordCount.Size = New System.Drawing.Size(122, 19)
        Me.chkShowRecordCount.TabIndex = 4
        Me.chkShowRecordCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowRecordCount.UseVisualStyleBackColor = False
        '
        'chkTitle
        '
        Me.chkTitle.AutoCheck = False
        Me.chkTitle.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTitle.EditValue = True
        Me.chkTitle.Location = New System.Drawing.Point(10, 34)
        Me.chkTitle.Name = "chkTitle"
        Me.chkTitle.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkTitle.Properties.Appearance.Options.UseBackColor = True
        Me.chkTitle.Properties.Caption = "Report Title:"
        Me.chkTitle.Size = New System.Drawing.Size(84, 19)
        Me.chkTitle.TabIndex = 1
        Me.chkTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTitle.UseVisualStyleBackColor = False
        '
        'ofd
        '
        Me.ofd.Filter = "TelleVan CM Report files|*.rpv"
        Me.ofd.Title = "Open TelleVan CM Report File"
        '
        'sfd
        '
        Me.sfd.Filter = "TelleVan CM Report files|*.rpv"
        Me.sfd.Title = "Save TelleVan CM Report File"
        '
        'chkLandscape
        '
        Me.chkLandscape.AutoCheck = False
        Me.chkLandscape.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLandscape.Location = New System.Drawing.Point(10, 150)
        Me.chkLandscape.Name = "chkLandscape"
        Me.chkLandscape.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkLandscape.Properties.Appearance.Options.UseBackColor = True
        Me.chkLandscape.Properties.Caption = "Print in Landscape"
        Me.chkLandscape.Size = New System.Drawing.Size(114, 19)
        Me.chkLandscape.TabIndex = 11
        Me.chkLandscape.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLandscape.UseVisualStyleBackColor = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbOpenReport, Me.tsbSave, Me.ToolStripSeparator1, Me.tsbPrint})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(186, 25)
        Me.ToolStrip1.TabIndex = 12
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbOpenReport
        '
        Me.tsbOpenReport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOpenReport.Image = CType(resources.GetObject("tsbOpenReport.Image"), System.Drawing.Image)
        Me.tsbOpenReport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOpenReport.Name = "tsbOpenReport"
        Me.tsbOpenReport.Size = New System.Drawing.Size(23, 22)
        Me.tsbOpenReport.Text = "Open Report"
        '
        'tsbSave
        '
        Me.tsbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSave.Image = CType(resources.GetObject("tsbSave.Image"), System.Drawing.Image)
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(23, 22)
        Me.tsbSave.Text = "Save Report Definition"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbPrint
        '
        Me.tsbPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrint.Image = CType(resources.GetObject("tsbPrint.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrint.Text = "Print Report"
        '
        'frmFilterReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.chkLandscape)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.chkTitle)
        Me.Controls.Add(Me.chkShowRecordCount)
        Me.Controls.Add(Me.chkShowDate)
        Me.Controls.Add(Me.chkShowFilters)
        Me.MinimumSize = New System.Drawing.Size(166, 181)
        Me.Name = "frmFilterReports"
        Me.Size = New System.Drawing.Size(186, 187)
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowFilters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowFilters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowRecordCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowRecordCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLandscape.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLandscape, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtTitle As ControlsLib.DJTextBox
    Friend WithEvents chkShowFilters As ControlsLib.TGCheckBox
    Friend WithEvents chkShowDate As ControlsLib.TGCheckBox
    Friend WithEvents chkShowRecordCount As ControlsLib.TGCheckBox
    Friend WithEvents chkTitle As ControlsLib.TGCheckBox
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents sfd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents chkLandscape As ControlsLib.TGCheckBox
    Friend WithEvents ToolStrip1 As ControlsLib.DJToolStrip
    Friend WithEvents tsbOpenReport As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrint As System.Windows.Forms.ToolStripButton

End Class
