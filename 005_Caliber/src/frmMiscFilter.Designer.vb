<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMiscFilter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMiscFilter))
        Me.cboItems = New ControlsLib.BMComboBox()
        Me.lblItem = New System.Windows.Forms.Label()
        Me.cboCategories = New ControlsLib.BMComboBox()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.cboInspectors = New ControlsLib.BMComboBox()
        Me.lblInspectors = New System.Windows.Forms.Label()
        Me.cboVendors = New ControlsLib.BMComboBox()
        Me.lblVendor = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.cmbAssignedTo = New ControlsLib.BMComboBox()
        Me.lblAssignedTo = New System.Windows.Forms.Label()
        Me.cmbMaintInvoice = New ControlsLib.BMComboBox()
        Me.lblInvoiced = New System.Windows.Forms.Label()
        Me.lblReload = New System.Windows.Forms.Label()
        CType(Me.cboItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItems.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboInspectors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboInspectors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboVendors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboVendors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAssignedTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAssignedTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMaintInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMaintInvoice.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboItems
        '
        Me.cboItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboItems.AutoCompleteCustomSource = resources.GetObject("cboItems.AutoCompleteCustomSource")
        Me.cboItems.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboItems.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboItems.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboItems.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItems.DropDownWidth = 0
        Me.cboItems.DroppedDown = False
        Me.cboItems.Enabled = False
        Me.cboItems.FormattingEnabled = False
        Me.cboItems.Location = New System.Drawing.Point(14, 151)
        Me.cboItems.MaxDropDownItems = 7
        Me.cboItems.Name = "cboItems"
        Me.cboItems.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboItems.Size = New System.Drawing.Size(300, 20)
        Me.cboItems.Sorted = False
        Me.cboItems.TabIndex = 15
        '
        'lblItem
        '
        Me.lblItem.AutoSize = True
        Me.lblItem.BackColor = System.Drawing.Color.Transparent
        Me.lblItem.Location = New System.Drawing.Point(13, 135)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(33, 13)
        Me.lblItem.TabIndex = 16
        Me.lblItem.Text = "Item:"
        '
        'cboCategories
        '
        Me.cboCategories.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCategories.AutoCompleteCustomSource = resources.GetObject("cboCategories.AutoCompleteCustomSource")
        Me.cboCategories.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCategories.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCategories.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategories.DropDownWidth = 0
        Me.cboCategories.DroppedDown = False
        Me.cboCategories.FormattingEnabled = False
        Me.cboCategories.Location = New System.Drawing.Point(13, 109)
        Me.cboCategories.MaxDropDownItems = 7
        Me.cboCategories.Name = "cboCategories"
        Me.cboCategories.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCategories.Size = New System.Drawing.Size(301, 20)
        Me.cboCategories.Sorted = False
        Me.cboCategories.TabIndex = 13
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblCategory.Location = New System.Drawing.Point(12, 93)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(56, 13)
        Me.lblCategory.TabIndex = 14
        Me.lblCategory.Text = "Category:"
        '
        'cboInspectors
        '
        Me.cboInspectors.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboInspectors.AutoCompleteCustomSource = resources.GetObject("cboInspectors.AutoCompleteCustomSource")
        Me.cboInspectors.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboInspectors.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboInspectors.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboInspectors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInspectors.DropDownWidth = 0
        Me.cboInspectors.DroppedDown = False
        Me.cboInspectors.FormattingEnabled = False
        Me.cboInspectors.Location = New System.Drawing.Point(13, 25)
        Me.cboInspectors.MaxDropDownItems = 7
        Me.cboInspectors.Name = "cboInspectors"
        Me.cboInspectors.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboInspectors.Size = New System.Drawing.Size(301, 20)
        Me.cboInspectors.Sorted = False
        Me.cboInspectors.TabIndex = 11
        '
        'lblInspectors
        '
        Me.lblInspectors.AutoSize = True
        Me.lblInspectors.BackColor = System.Drawing.Color.Transparent
        Me.lblInspectors.Location = New System.Drawing.Point(12, 9)
        Me.lblInspectors.Name = "lblInspectors"
        Me.lblInspectors.Size = New System.Drawing.Size(62, 13)
        Me.lblInspectors.TabIndex = 12
        Me.lblInspectors.Text = "Inspectors:"
        '
        'cboVendors
        '
        Me.cboVendors.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboVendors.AutoCompleteCustomSource = resources.GetObject("cboVendors.AutoCompleteCustomSource")
        Me.cboVendors.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboVendors.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboVendors.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboVendors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVendors.DropDownWidth = 0
        Me.cboVendors.DroppedDown = False
        Me.cboVendors.FormattingEnabled = False
        Me.cboVendors.Location = New System.Drawing.Point(13, 67)
        Me.cboVendors.MaxDropDownItems = 7
        Me.cboVendors.Name = "cboVendors"
        Me.cboVendors.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboVendors.Size = New System.Drawing.Size(301, 20)
        Me.cboVendors.Sorted = False
        Me.cboVendors.TabIndex = 9
        '
        'lblVendor
        '
        Me.lblVendor.AutoSize = True
        Me.lblVendor.BackColor = System.Drawing.Color.Transparent
        Me.lblVendor.Location = New System.Drawing.Point(12, 51)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(50, 13)
        Me.lblVendor.TabIndex = 10
        Me.lblVendor.Text = "Vendors:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.Location = New System.Drawing.Point(239, 268)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 41
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.Location = New System.Drawing.Point(158, 268)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 40
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'cmbAssignedTo
        '
        Me.cmbAssignedTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbAssignedTo.AutoCompleteCustomSource = resources.GetObject("cmbAssignedTo.AutoCompleteCustomSource")
        Me.cmbAssignedTo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbAssignedTo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbAssignedTo.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbAssignedTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAssignedTo.DropDownWidth = 0
        Me.cmbAssignedTo.DroppedDown = False
        Me.cmbAssignedTo.Enabled = False
        Me.cmbAssignedTo.FormattingEnabled = False
        Me.cmbAssignedTo.Location = New System.Drawing.Point(15, 193)
        Me.cmbAssignedTo.MaxDropDownItems = 7
        Me.cmbAssignedTo.Name = "cmbAssignedTo"
        Me.cmbAssignedTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbAssignedTo.Size = New System.Drawing.Size(300, 20)
        Me.cmbAssignedTo.Sorted = False
        Me.cmbAssignedTo.TabIndex = 42
        Me.cmbAssignedTo.Visible = False
        '
        'lblAssignedTo
        '
        Me.lblAssignedTo.AutoSize = True
        Me.lblAssignedTo.BackColor = System.Drawing.Color.Transparent
        Me.lblAssignedTo.Location = New System.Drawing.Point(14, 177)
        Me.lblAssignedTo.Name = "lblAssignedTo"
        Me.lblAssignedTo.Size = New System.Drawing.Size(69, 13)
        Me.lblAssignedTo.TabIndex = 43
        Me.lblAssignedTo.Text = "Assigned To:"
        Me.lblAssignedTo.Visible = False
        '
        'cmbMaintInvoice
        '
        Me.cmbMaintInvoice.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbMaintInvoice.AutoCompleteCustomSource = resources.GetObject("cmbMaintInvoice.AutoCompleteCustomSource")
        Me.cmbMaintInvoice.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbMaintInvoice.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbMaintInvoice.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbMaintInvoice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMaintInvoice.DropDownWidth = 0
        Me.cmbMaintInvoice.DroppedDown = False
        Me.cmbMaintInvoice.Enabled = False
        Me.cmbMaintInvoice.FormattingEnabled = False
        Me.cmbMaintInvoice.Location = New System.Drawing.Point(16, 236)
        Me.cmbMaintInvoice.MaxDropDownItems = 7
        Me.cmbMaintInvoice.Name = "cmbMaintInvoice"
        Me.cmbMaintInvoice.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMaintInvoice.Size = New System.Drawing.Size(300, 20)
        Me.cmbMaintInvoice.Sorted = False
        Me.cmbMaintInvoice.TabIndex = 44
        Me.cmbMaintInvoice.Visible = False
        '
        'lblInvoiced
        '
        Me.lblInvoiced.AutoSize = True
        Me.lblInvoiced.BackColor = System.Drawing.Color.Transparent
        Me.lblInvoiced.Location = New System.Drawing.Point(13, 220)
        Me.lblInvoiced.Name = "lblInvoiced"
        Me.lblInvoiced.Size = New System.Drawing.Size(126, 13)
        Me.lblInvoiced.TabIndex = 45
        Me.lblInvoiced.Text = "Maintenance Co. Invoice"
        Me.lblInvoiced.Visible = False
        '
        'lblReload
        '
        Me.lblReload.AutoSize = True
        Me.lblReload.BackColor = System.Drawing.Color.Transparent
        Me.lblReload.Location = New System.Drawing.Point(10, 273)
        Me.lblReload.Name = "lblReload"
        Me.lblReload.Size = New System.Drawing.Size(144, 13)
        Me.lblReload.TabIndex = 46
        Me.lblReload.Text = "*** RELOAD REQUIRED ***"
        Me.lblReload.Visible = False
        '
        'frmMiscFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(329, 303)
        Me.Controls.Add(Me.lblReload)
        Me.Controls.Add(Me.cmbMaintInvoice)
        Me.Controls.Add(Me.lblInvoiced)
        Me.Controls.Add(Me.cmbAssignedTo)
        Me.Controls.Add(Me.lblAssignedTo)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.cboItems)
        Me.Controls.Add(Me.lblItem)
        Me.Controls.Add(Me.cboCategories)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.cboInspectors)
        Me.Controls.Add(Me.lblInspectors)
        Me.Controls.Add(Me.cboVendors)
        Me.Controls.Add(Me.lblVendor)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMiscFilter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Miscellaneous Filter"
        CType(Me.cboItems.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboInspectors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboInspectors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboVendors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboVendors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAssignedTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAssignedTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMaintInvoice.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMaintInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents cboItems As ControlsLib.BMComboBox
    Private WithEvents lblItem As System.Windows.Forms.Label
    Private WithEvents cboCategories As ControlsLib.BMComboBox
    Private WithEvents lblCategory As System.Windows.Forms.Label
    Private WithEvents cboInspectors As ControlsLib.BMComboBox
    Private WithEvents lblInspectors As System.Windows.Forms.Label
    Private WithEvents cboVendors As ControlsLib.BMComboBox
    Private WithEvents lblVendor As System.Windows.Forms.Label
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents btnSave As ControlsLib.DJButton
    Private WithEvents cmbAssignedTo As ControlsLib.BMComboBox
    Private WithEvents lblAssignedTo As Label
    Private WithEvents cmbMaintInvoice As ControlsLib.BMComboBox
    Private WithEvents lblInvoiced As Label
    Private WithEvents lblReload As Label
End Class
