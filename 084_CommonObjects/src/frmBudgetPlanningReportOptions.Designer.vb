<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBudgetPlanningReportOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBudgetPlanningReportOptions))
        Me.lblTop = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnOK = New ControlsLib.DJButton()
        Me.lblCostCenters = New System.Windows.Forms.Label()
        Me.clbCostCenters = New ControlsLib.TGCheckedListBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblStartingYEar = New System.Windows.Forms.Label()
        Me.chkUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkCheckAll = New ControlsLib.TGCheckBox()
        Me.cmbTopMonth = New ControlsLib.BMComboBox()
        Me.chkIncludeNotes = New ControlsLib.TGCheckBox()
        Me.cmbProposedBudgetB = New ControlsLib.BMComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbProposedBudgetA = New ControlsLib.BMComboBox()
        Me.lblProposedBudgetA = New System.Windows.Forms.Label()
        Me.cmbStartDate = New ControlsLib.BMComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbCostCenters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTopMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTopMonth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProposedBudgetB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProposedBudgetB.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProposedBudgetA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProposedBudgetA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStartDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTop
        '
        Me.lblTop.AutoSize = True
        Me.lblTop.BackColor = System.Drawing.Color.Transparent
        Me.lblTop.Location = New System.Drawing.Point(12, 3)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(91, 13)
        Me.lblTop.TabIndex = 2
        Me.lblTop.Text = "Period End Month"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.Location = New System.Drawing.Point(298, 410)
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
        Me.btnOK.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnOK.Location = New System.Drawing.Point(249, 410)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(43, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'lblCostCenters
        '
        Me.lblCostCenters.AutoSize = True
        Me.lblCostCenters.BackColor = System.Drawing.Color.Transparent
        Me.lblCostCenters.Location = New System.Drawing.Point(12, 46)
        Me.lblCostCenters.Name = "lblCostCenters"
        Me.lblCostCenters.Size = New System.Drawing.Size(114, 13)
        Me.lblCostCenters.TabIndex = 60
        Me.lblCostCenters.Text = "Included Cost Centers"
        '
        'clbCostCenters
        '
        Me.clbCostCenters.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbCostCenters.CheckOnClick = True
        Me.clbCostCenters.FormattingEnabled = False
        Me.clbCostCenters.IntegralHeight = False
        Me.clbCostCenters.Location = New System.Drawing.Point(12, 62)
        Me.clbCostCenters.Name = "clbCostCenters"
        Me.clbCostCenters.Size = New System.Drawing.Size(336, 146)
        Me.clbCostCenters.Sorted = False
        Me.clbCostCenters.TabIndex = 59
        Me.clbCostCenters.ThreeDCheckBoxes = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        '
        'lblStartingYEar
        '
        Me.lblStartingYEar.AutoSize = True
        Me.lblStartingYEar.BackColor = System.Drawing.Color.Transparent
        Me.lblStartingYEar.Location = New System.Drawing.Point(9, 47)
        Me.lblStartingYEar.Name = "lblStartingYEar"
        Me.lblStartingYEar.Size = New System.Drawing.Size(74, 13)
        Me.lblStartingYEar.TabIndex = 71
        Me.lblStartingYEar.Text = "Starting Year:"
        Me.lblStartingYEar.Visible = False
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAll.AutoCheck = False
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(12, 233)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUncheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkUncheckAll.Properties.AutoHeight = False
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkUncheckAll.TabIndex = 74
        Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.UseVisualStyleBackColor = False
        '
        'chkCheckAll
        '
        Me.chkCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAll.AutoCheck = False
        Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.EditValue = True
        Me.chkCheckAll.Location = New System.Drawing.Point(12, 214)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCheckAll.Properties.AutoHeight = False
        Me.chkCheckAll.Properties.Caption = "Check All"
        Me.chkCheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkCheckAll.TabIndex = 73
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'cmbTopMonth
        '
        Me.cmbTopMonth.AutoCompleteCustomSource = CType(resources.GetObject("cmbTopMonth.AutoCompleteCustomSource"), Object)
        Me.cmbTopMonth.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbTopMonth.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbTopMonth.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbTopMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopMonth.DropDownWidth = 0
        Me.cmbTopMonth.DroppedDown = False
        Me.cmbTopMonth.FormattingEnabled = False
        Me.cmbTopMonth.Location = New System.Drawing.Point(12, 19)
        Me.cmbTopMonth.MaxDropDownItems = 7
        Me.cmbTopMonth.Name = "cmbTopMonth"
        Me.cmbTopMonth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbTopMonth.Size = New System.Drawing.Size(336, 20)
        Me.cmbTopMonth.Sorted = False
        Me.cmbTopMonth.TabIndex = 77
        '
        'chkIncludeNotes
        '
        Me.chkIncludeNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkIncludeNotes.AutoCheck = False
        Me.chkIncludeNotes.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeNotes.Location = New System.Drawing.Point(13, 379)
        Me.chkIncludeNotes.Name = "chkIncludeNotes"
        Me.chkIncludeNotes.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeNotes.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludeNotes.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeNotes.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeNotes.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIncludeNotes.Properties.AutoHeight = False
        Me.chkIncludeNotes.Properties.Caption = "Include Budget Notes"
        Me.chkIncludeNotes.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeNotes.Size = New System.Drawing.Size(144, 19)
        Me.chkIncludeNotes.TabIndex = 85
        Me.chkIncludeNotes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeNotes.UseVisualStyleBackColor = False
        '
        'cmbProposedBudgetB
        '
        Me.cmbProposedBudgetB.AutoCompleteCustomSource = CType(resources.GetObject("cmbProposedBudgetB.AutoCompleteCustomSource"), Object)
        Me.cmbProposedBudgetB.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbProposedBudgetB.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbProposedBudgetB.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbProposedBudgetB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProposedBudgetB.DropDownWidth = 0
        Me.cmbProposedBudgetB.DroppedDown = False
        Me.cmbProposedBudgetB.FormattingEnabled = False
        Me.cmbProposedBudgetB.Location = New System.Drawing.Point(12, 354)
        Me.cmbProposedBudgetB.MaxDropDownItems = 7
        Me.cmbProposedBudgetB.Name = "cmbProposedBudgetB"
        Me.cmbProposedBudgetB.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbProposedBudgetB.Size = New System.Drawing.Size(336, 20)
        Me.cmbProposedBudgetB.Sorted = False
        Me.cmbProposedBudgetB.TabIndex = 84
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 338)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 83
        Me.Label1.Text = "Proposed Budget B"
        '
        'cmbProposedBudgetA
        '
        Me.cmbProposedBudgetA.AutoCompleteCustomSource = CType(resources.GetObject("cmbProposedBudgetA.AutoCompleteCustomSource"), Object)
        Me.cmbProposedBudgetA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbProposedBudgetA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbProposedBudgetA.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbProposedBudgetA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProposedBudgetA.DropDownWidth = 0
        Me.cmbProposedBudgetA.DroppedDown = False
        Me.cmbProposedBudgetA.FormattingEnabled = False
        Me.cmbProposedBudgetA.Location = New System.Drawing.Point(12, 317)
        Me.cmbProposedBudgetA.MaxDropDownItems = 7
        Me.cmbProposedBudgetA.Name = "cmbProposedBudgetA"
        Me.cmbProposedBudgetA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbProposedBudgetA.Size = New System.Drawing.Size(336, 20)
        Me.cmbProposedBudgetA.Sorted = False
        Me.cmbProposedBudgetA.TabIndex = 82
        '
        'lblProposedBudgetA
        '
        Me.lblProposedBudgetA.AutoSize = True
        Me.lblProposedBudgetA.BackColor = System.Drawing.Color.Transparent
        Me.lblProposedBudgetA.Location = New System.Drawing.Point(13, 301)
        Me.lblProposedBudgetA.Name = "lblProposedBudgetA"
        Me.lblProposedBudgetA.Size = New System.Drawing.Size(99, 13)
        Me.lblProposedBudgetA.TabIndex = 81
        Me.lblProposedBudgetA.Text = "Proposed Budget A"
        '
        'cmbStartDate
        '
        Me.cmbStartDate.AutoCompleteCustomSource = CType(resources.GetObject("cmbStartDate.AutoCompleteCustomSource"), Object)
        Me.cmbStartDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbStartDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbStartDate.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbStartDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStartDate.DropDownWidth = 0
        Me.cmbStartDate.DroppedDown = False
        Me.cmbStartDate.FormattingEnabled = False
        Me.cmbStartDate.Location = New System.Drawing.Point(12, 278)
        Me.cmbStartDate.MaxDropDownItems = 7
        Me.cmbStartDate.Name = "cmbStartDate"
        Me.cmbStartDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbStartDate.Size = New System.Drawing.Size(336, 20)
        Me.cmbStartDate.Sorted = False
        Me.cmbStartDate.TabIndex = 87
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(13, 262)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 86
        Me.Label2.Text = "Start Year:"
        '
        'frmBudgetPlanningReportOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(360, 438)
        Me.Controls.Add(Me.cmbStartDate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkIncludeNotes)
        Me.Controls.Add(Me.cmbProposedBudgetB)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbProposedBudgetA)
        Me.Controls.Add(Me.lblProposedBudgetA)
        Me.Controls.Add(Me.cmbTopMonth)
        Me.Controls.Add(Me.chkUncheckAll)
        Me.Controls.Add(Me.chkCheckAll)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblTop)
        Me.Controls.Add(Me.lblCostCenters)
        Me.Controls.Add(Me.clbCostCenters)
        Me.Controls.Add(Me.lblStartingYEar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("frmBudgetPlanningReportOptions.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmBudgetPlanningReportOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Report Options"
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbCostCenters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTopMonth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTopMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProposedBudgetB.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProposedBudgetB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProposedBudgetA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProposedBudgetA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStartDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents lblTop As System.Windows.Forms.Label
    Public WithEvents btnCancel As ControlsLib.DJButton
    Public WithEvents btnOK As ControlsLib.DJButton
    Friend WithEvents lblCostCenters As System.Windows.Forms.Label
    Friend WithEvents clbCostCenters As ControlsLib.TGCheckedListBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblStartingYEar As System.Windows.Forms.Label
    Friend WithEvents chkUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents cmbTopMonth As ControlsLib.BMComboBox
    Friend WithEvents chkIncludeNotes As ControlsLib.TGCheckBox
    Friend WithEvents cmbProposedBudgetB As ControlsLib.BMComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbProposedBudgetA As ControlsLib.BMComboBox
    Friend WithEvents lblProposedBudgetA As System.Windows.Forms.Label
    Friend WithEvents cmbStartDate As ControlsLib.BMComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
