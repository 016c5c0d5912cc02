<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTemplateOptions
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerNonUserCode()>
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
    <Global.System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTemplateOptions))
        Me.lcMain = New DevExpress.XtraLayout.LayoutControl()
        Me.lcgMain = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.clbUsageTypes = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.lci_clbUsageTypes = New DevExpress.XtraLayout.LayoutControlItem()
        Me.txtTemplateName = New DevExpress.XtraEditors.TextEdit()
        Me.lci_TxtTemplateName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.esiOne = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.lci_BtnSave = New DevExpress.XtraLayout.LayoutControlItem()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.lci_BtnCancel = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.lcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcMain.SuspendLayout()
        CType(Me.lcgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbUsageTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_clbUsageTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTemplateName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_TxtTemplateName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.esiOne, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_BtnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_BtnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lcMain
        '
        Me.lcMain.Controls.Add(Me.btnClose)
        Me.lcMain.Controls.Add(Me.btnSave)
        Me.lcMain.Controls.Add(Me.txtTemplateName)
        Me.lcMain.Controls.Add(Me.clbUsageTypes)
        Me.lcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcMain.Location = New System.Drawing.Point(0, 0)
        Me.lcMain.Name = "lcMain"
        Me.lcMain.Root = Me.lcgMain
        Me.lcMain.Size = New System.Drawing.Size(385, 280)
        Me.lcMain.TabIndex = 0
        Me.lcMain.Text = "LayoutControl1"
        '
        'lcgMain
        '
        Me.lcgMain.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.lcgMain.GroupBordersVisible = False
        Me.lcgMain.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.lci_clbUsageTypes, Me.lci_TxtTemplateName, Me.esiOne, Me.lci_BtnSave, Me.lci_BtnCancel})
        Me.lcgMain.Name = "lcgMain"
        Me.lcgMain.Size = New System.Drawing.Size(385, 280)
        Me.lcgMain.TextVisible = False
        '
        'clbUsageTypes
        '
        Me.clbUsageTypes.Location = New System.Drawing.Point(12, 68)
        Me.clbUsageTypes.Name = "clbUsageTypes"
        Me.clbUsageTypes.Size = New System.Drawing.Size(361, 174)
        Me.clbUsageTypes.StyleController = Me.lcMain
        Me.clbUsageTypes.TabIndex = 4
        '
        'lci_clbUsageTypes
        '
        Me.lci_clbUsageTypes.Control = Me.clbUsageTypes
        Me.lci_clbUsageTypes.Location = New System.Drawing.Point(0, 40)
        Me.lci_clbUsageTypes.Name = "lci_clbUsageTypes"
        Me.lci_clbUsageTypes.Size = New System.Drawing.Size(365, 194)
        Me.lci_clbUsageTypes.Text = "Usage:"
        Me.lci_clbUsageTypes.TextLocation = DevExpress.Utils.Locations.Top
        Me.lci_clbUsageTypes.TextSize = New System.Drawing.Size(78, 13)
        '
        'txtTemplateName
        '
        Me.txtTemplateName.Location = New System.Drawing.Point(12, 28)
        Me.txtTemplateName.Name = "txtTemplateName"
        Me.txtTemplateName.Size = New System.Drawing.Size(361, 20)
        Me.txtTemplateName.StyleController = Me.lcMain
        Me.txtTemplateName.TabIndex = 5
        '
        'lci_TxtTemplateName
        '
        Me.lci_TxtTemplateName.Control = Me.txtTemplateName
        Me.lci_TxtTemplateName.Location = New System.Drawing.Point(0, 0)
        Me.lci_TxtTemplateName.Name = "lci_TxtTemplateName"
        Me.lci_TxtTemplateName.Size = New System.Drawing.Size(365, 40)
        Me.lci_TxtTemplateName.Text = "Template Name:"
        Me.lci_TxtTemplateName.TextLocation = DevExpress.Utils.Locations.Top
        Me.lci_TxtTemplateName.TextSize = New System.Drawing.Size(78, 13)
        '
        'esiOne
        '
        Me.esiOne.AllowHotTrack = False
        Me.esiOne.Location = New System.Drawing.Point(0, 234)
        Me.esiOne.Name = "esiOne"
        Me.esiOne.Size = New System.Drawing.Size(182, 26)
        Me.esiOne.TextSize = New System.Drawing.Size(0, 0)
        '
        'btnSave
        '
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.ImageUri.Uri = "Save;Size16x16"
        Me.btnSave.Location = New System.Drawing.Point(194, 246)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(87, 22)
        Me.btnSave.StyleController = Me.lcMain
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "Save"
        '
        'lci_BtnSave
        '
        Me.lci_BtnSave.Control = Me.btnSave
        Me.lci_BtnSave.Location = New System.Drawing.Point(182, 234)
        Me.lci_BtnSave.MaxSize = New System.Drawing.Size(91, 26)
        Me.lci_BtnSave.MinSize = New System.Drawing.Size(91, 26)
        Me.lci_BtnSave.Name = "lci_BtnSave"
        Me.lci_BtnSave.Size = New System.Drawing.Size(91, 26)
        Me.lci_BtnSave.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.lci_BtnSave.TextSize = New System.Drawing.Size(0, 0)
        Me.lci_BtnSave.TextVisible = False
        '
        'btnClose
        '
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.ImageUri.Uri = "Close;Size16x16"
        Me.btnClose.Location = New System.Drawing.Point(285, 246)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(88, 22)
        Me.btnClose.StyleController = Me.lcMain
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "Close"
        '
        'lci_BtnCancel
        '
        Me.lci_BtnCancel.Control = Me.btnClose
        Me.lci_BtnCancel.Location = New System.Drawing.Point(273, 234)
        Me.lci_BtnCancel.MaxSize = New System.Drawing.Size(92, 26)
        Me.lci_BtnCancel.MinSize = New System.Drawing.Size(92, 26)
        Me.lci_BtnCancel.Name = "lci_BtnCancel"
        Me.lci_BtnCancel.Size = New System.Drawing.Size(92, 26)
        Me.lci_BtnCancel.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.lci_BtnCancel.Text = "Close"
        Me.lci_BtnCancel.TextSize = New System.Drawing.Size(0, 0)
        Me.lci_BtnCancel.TextVisible = False
        '
        'frmTemplateOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(385, 280)
        Me.Controls.Add(Me.lcMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTemplateOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Template Options"
        CType(Me.lcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcMain.ResumeLayout(False)
        CType(Me.lcgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbUsageTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lci_clbUsageTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTemplateName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lci_TxtTemplateName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.esiOne, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lci_BtnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lci_BtnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lcMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtTemplateName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents clbUsageTypes As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents lcgMain As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents lci_clbUsageTypes As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lci_TxtTemplateName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents esiOne As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lci_BtnSave As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lci_BtnCancel As DevExpress.XtraLayout.LayoutControlItem
End Class
