<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArcStage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArcStage))
        Me.nudStageLength = New ControlsLib.DJNumericUpDown()
        Me.lblDuration = New System.Windows.Forms.Label()
        Me.dgSteps = New ControlsLib.BMDataGridView()
        Me.components = New System.ComponentModel.Container()
        Me.cmSteps = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mniAddStep = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniInsertStep = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniEditStep = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniDeleteStep = New System.Windows.Forms.ToolStripMenuItem()
        Me.gvSteps = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtStageName = New ControlsLib.DJTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkAutoAdvance = New ControlsLib.BMRadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtStageCode = New ControlsLib.DJTextBox()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.chkAutoReject = New ControlsLib.BMRadioButton()
        Me.chkAutoApprove = New ControlsLib.BMRadioButton()
        Me.pnlSteps = New DevExpress.XtraEditors.PanelControl()
        Me.tsFeesContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsFees = New DevExpress.XtraBars.Bar()
        Me.tsAddStep = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiInsertStep = New DevExpress.XtraBars.BarButtonItem()
        Me.tsEditStep = New DevExpress.XtraBars.BarButtonItem()
        Me.tsDeleteStep = New DevExpress.XtraBars.BarButtonItem()
        Me.tsDocs = New DevExpress.XtraBars.Bar()
        Me.tsDocsAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.tsDocsEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsDocsDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsDocsContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tsReqItemsContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.rdoStageType = New DevExpress.XtraEditors.RadioGroup()
        Me.btnConfigureTypes = New DevExpress.XtraEditors.SimpleButton()
        Me.btnUp = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDown = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.nudStageLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStageLength.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSteps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmSteps.SuspendLayout()
        CType(Me.gvSteps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStageName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStageCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlSteps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSteps.SuspendLayout()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoStageType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nudStageLength
        '
        Me.nudStageLength.DecimalPlaces = 0
        Me.nudStageLength.EditValue = New Decimal(New Integer() {45, 0, 0, 0})
        Me.nudStageLength.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudStageLength.Location = New System.Drawing.Point(319, 37)
        Me.nudStageLength.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudStageLength.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudStageLength.Name = "nudStageLength"
        Me.nudStageLength.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudStageLength.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudStageLength.Size = New System.Drawing.Size(59, 20)
        Me.nudStageLength.TabIndex = 0
        Me.nudStageLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudStageLength.ThousandsSeparator = ","
        '
        'lblDuration
        '
        Me.lblDuration.AutoSize = True
        Me.lblDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblDuration.Location = New System.Drawing.Point(130, 40)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(183, 13)
        Me.lblDuration.TabIndex = 1
        Me.lblDuration.Text = "Total Number of Days for this Stage:"
        '
        'dgSteps
        '
        Me.dgSteps.AllowDrop = True
        Me.dgSteps.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSteps.ContextMenuStrip = Me.cmSteps
        Me.dgSteps.ExtraViewSettingsString = ""
        Me.dgSteps.Location = New System.Drawing.Point(0, 0)
        Me.dgSteps.MainView = Me.gvSteps
        Me.dgSteps.ManualLoading = False
        Me.dgSteps.Name = "dgSteps"
        Me.dgSteps.Size = New System.Drawing.Size(778, 420)
        Me.dgSteps.TabIndex = 54
        Me.dgSteps.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvSteps})
        Me.dgSteps.ViewSettingsFolderName = "Caliber"
        '
        'cmSteps
        '
        Me.cmSteps.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmSteps.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniAddStep, Me.mniInsertStep, Me.mniEditStep, Me.mniDeleteStep})
        Me.cmSteps.Name = "cmFees"
        Me.cmSteps.Size = New System.Drawing.Size(134, 92)
        '
        'mniAddStep
        '
        Me.mniAddStep.Name = "mniAddStep"
        Me.mniAddStep.Size = New System.Drawing.Size(133, 22)
        Me.mniAddStep.Text = "Add Step"
        '
        'mniInsertStep
        '
        Me.mniInsertStep.Name = "mniInsertStep"
        Me.mniInsertStep.Size = New System.Drawing.Size(133, 22)
        Me.mniInsertStep.Text = "Insert Step"
        '
        'mniEditStep
        '
        Me.mniEditStep.Name = "mniEditStep"
        Me.mniEditStep.Size = New System.Drawing.Size(133, 22)
        Me.mniEditStep.Text = "Edit Step"
        '
        'mniDeleteStep
        '
        Me.mniDeleteStep.Name = "mniDeleteStep"
        Me.mniDeleteStep.Size = New System.Drawing.Size(133, 22)
        Me.mniDeleteStep.Text = "Delete Step"
        '
        'gvSteps
        '
        Me.gvSteps.GridControl = Me.dgSteps
        Me.gvSteps.Name = "gvSteps"
        '
        'colName
        '
        Me.colName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colName.HeaderText = "Fee Type"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        '
        'colDesc
        '
        Me.colDesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDesc.HeaderText = "Description"
        Me.colDesc.Name = "colDesc"
        Me.colDesc.ReadOnly = True
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'txtStageName
        '
        Me.txtStageName.AcceptsReturn = False
        Me.txtStageName.AutoCompleteCustomSource = Nothing
        Me.txtStageName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStageName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtStageName.Location = New System.Drawing.Point(103, 11)
        Me.txtStageName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStageName.Name = "txtStageName"
        Me.txtStageName.PasswordChar = ""
        Me.txtStageName.ShortCutsEnabled = False
        Me.txtStageName.Size = New System.Drawing.Size(275, 20)
        Me.txtStageName.TabIndex = 68
        Me.txtStageName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(11, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 69
        Me.Label2.Text = "Stage Name:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(429, 316)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 70
        Me.Label3.Text = "Required Items:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(18, 316)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 71
        Me.Label4.Text = "Documents:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(12, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 72
        Me.Label5.Text = "Steps:"
        '
        'chkAutoAdvance
        '
        Me.chkAutoAdvance.AutoSize = True
        Me.chkAutoAdvance.Location = New System.Drawing.Point(679, 8)
        Me.chkAutoAdvance.Name = "chkAutoAdvance"
        Me.chkAutoAdvance.Size = New System.Drawing.Size(277, 17)
        Me.chkAutoAdvance.TabIndex = 76
        Me.chkAutoAdvance.Text = "Auto Advance to Next Stage when duration expires."
        Me.chkAutoAdvance.UseVisualStyleBackColor = False
        Me.chkAutoAdvance.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(384, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 13)
        Me.Label6.TabIndex = 78
        Me.Label6.Text = "Stage Code:"
        '
        'txtStageCode
        '
        Me.txtStageCode.AcceptsReturn = False
        Me.txtStageCode.AutoCompleteCustomSource = Nothing
        Me.txtStageCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStageCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtStageCode.Location = New System.Drawing.Point(456, 11)
        Me.txtStageCode.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStageCode.Name = "txtStageCode"
        Me.txtStageCode.PasswordChar = ""
        Me.txtStageCode.ShortCutsEnabled = False
        Me.txtStageCode.Size = New System.Drawing.Size(83, 20)
        Me.txtStageCode.TabIndex = 77
        Me.txtStageCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 3
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(750, 531)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 80
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 2
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(670, 531)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 79
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'chkAutoReject
        '
        Me.chkAutoReject.AutoSize = True
        Me.chkAutoReject.Location = New System.Drawing.Point(679, 31)
        Me.chkAutoReject.Name = "chkAutoReject"
        Me.chkAutoReject.Size = New System.Drawing.Size(196, 17)
        Me.chkAutoReject.TabIndex = 87
        Me.chkAutoReject.Text = "Auto Reject when duration expires."
        Me.chkAutoReject.UseVisualStyleBackColor = False
        Me.chkAutoReject.Visible = False
        '
        'chkAutoApprove
        '
        Me.chkAutoApprove.AutoSize = True
        Me.chkAutoApprove.Location = New System.Drawing.Point(679, 54)
        Me.chkAutoApprove.Name = "chkAutoApprove"
        Me.chkAutoApprove.Size = New System.Drawing.Size(206, 17)
        Me.chkAutoApprove.TabIndex = 88
        Me.chkAutoApprove.Text = "Auto Approve when duration expires."
        Me.chkAutoApprove.UseVisualStyleBackColor = False
        Me.chkAutoApprove.Visible = False
        '
        'pnlSteps
        '
        Me.pnlSteps.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSteps.Controls.Add(Me.tsFeesContainer)
        Me.pnlSteps.Controls.Add(Me.dgSteps)
        Me.pnlSteps.Location = New System.Drawing.Point(14, 71)
        Me.pnlSteps.Name = "pnlSteps"
        Me.pnlSteps.Size = New System.Drawing.Size(780, 452)
        Me.pnlSteps.TabIndex = 92
        '
        'tsFeesContainer
        '
        Me.tsFeesContainer.CausesValidation = False
        Me.tsFeesContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsFeesContainer.Location = New System.Drawing.Point(2, 420)
        Me.tsFeesContainer.Name = "tsFeesContainer"
        Me.tsFeesContainer.Size = New System.Drawing.Size(776, 30)
        Me.tsFeesContainer.Text = "StandaloneBarDockControl1"
        '
        'barMain
        '
        Me.barMain.AllowShowToolbarsPopup = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsFees, Me.tsDocs})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.DockControls.Add(Me.tsFeesContainer)
        Me.barMain.DockControls.Add(Me.tsDocsContainer)
        Me.barMain.DockControls.Add(Me.tsReqItemsContainer)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsAddStep, Me.tsEditStep, Me.tsDeleteStep, Me.tsDocsAdd, Me.tsDocsEdit, Me.tsDocsDelete, Me.bbiInsertStep})
        Me.barMain.MaxItemId = 10
        '
        'tsFees
        '
        Me.tsFees.BarName = "Fees"
        Me.tsFees.DockCol = 0
        Me.tsFees.DockRow = 0
        Me.tsFees.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsFees.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsAddStep), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiInsertStep), New DevExpress.XtraBars.LinkPersistInfo(Me.tsEditStep), New DevExpress.XtraBars.LinkPersistInfo(Me.tsDeleteStep)})
        Me.tsFees.OptionsBar.AllowQuickCustomization = False
        Me.tsFees.OptionsBar.DisableClose = True
        Me.tsFees.OptionsBar.DisableCustomization = True
        Me.tsFees.OptionsBar.DrawBorder = False
        Me.tsFees.OptionsBar.DrawDragBorder = False
        Me.tsFees.OptionsBar.UseWholeRow = True
        Me.tsFees.StandaloneBarDockControl = Me.tsFeesContainer
        Me.tsFees.Text = "Tools"
        '
        'tsAddStep
        '
        Me.tsAddStep.Caption = "Add Step"
        Me.tsAddStep.Id = 0
        Me.tsAddStep.ImageUri.Uri = "AddItem"
        Me.tsAddStep.Name = "tsAddStep"
        '
        'bbiInsertStep
        '
        Me.bbiInsertStep.Caption = "Insert Step"
        Me.bbiInsertStep.Id = 9
        Me.bbiInsertStep.ImageUri.Uri = "Zoom2"
        Me.bbiInsertStep.Name = "bbiInsertStep"
        '
        'tsEditStep
        '
        Me.tsEditStep.Caption = "Edit Step"
        Me.tsEditStep.Id = 1
        Me.tsEditStep.ImageUri.Uri = "Edit"
        Me.tsEditStep.Name = "tsEditStep"
        '
        'tsDeleteStep
        '
        Me.tsDeleteStep.Caption = "Delete Step"
        Me.tsDeleteStep.Id = 2
        Me.tsDeleteStep.ImageUri.Uri = "Delete"
        Me.tsDeleteStep.Name = "tsDeleteStep"
        '
        'tsDocs
        '
        Me.tsDocs.BarName = "Documents"
        Me.tsDocs.DockCol = 0
        Me.tsDocs.DockRow = 0
        Me.tsDocs.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsDocs.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsDocsAdd), New DevExpress.XtraBars.LinkPersistInfo(Me.tsDocsEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsDocsDelete)})
        Me.tsDocs.OptionsBar.AllowQuickCustomization = False
        Me.tsDocs.OptionsBar.DisableClose = True
        Me.tsDocs.OptionsBar.DisableCustomization = True
        Me.tsDocs.OptionsBar.DrawDragBorder = False
        Me.tsDocs.OptionsBar.UseWholeRow = True
        Me.tsDocs.StandaloneBarDockControl = Me.tsDocsContainer
        Me.tsDocs.Text = "Custom 3"
        '
        'tsDocsAdd
        '
        Me.tsDocsAdd.Caption = "Add Document"
        Me.tsDocsAdd.Id = 3
        Me.tsDocsAdd.ImageUri.Uri = "AddItem"
        Me.tsDocsAdd.Name = "tsDocsAdd"
        '
        'tsDocsEdit
        '
        Me.tsDocsEdit.Caption = "Edit Document"
        Me.tsDocsEdit.Id = 4
        Me.tsDocsEdit.ImageUri.Uri = "Edit"
        Me.tsDocsEdit.Name = "tsDocsEdit"
        '
        'tsDocsDelete
        '
        Me.tsDocsDelete.Caption = "Delete Document"
        Me.tsDocsDelete.Id = 5
        Me.tsDocsDelete.ImageUri.Uri = "Delete"
        Me.tsDocsDelete.Name = "tsDocsDelete"
        '
        'tsDocsContainer
        '
        Me.tsDocsContainer.CausesValidation = False
        Me.tsDocsContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsDocsContainer.Location = New System.Drawing.Point(2, 157)
        Me.tsDocsContainer.Name = "tsDocsContainer"
        Me.tsDocsContainer.Size = New System.Drawing.Size(388, 30)
        Me.tsDocsContainer.Text = "StandaloneBarDockControl1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(836, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 570)
        Me.barDockControlBottom.Size = New System.Drawing.Size(836, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 570)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(836, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 570)
        '
        'tsReqItemsContainer
        '
        Me.tsReqItemsContainer.CausesValidation = False
        Me.tsReqItemsContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsReqItemsContainer.Location = New System.Drawing.Point(2, 157)
        Me.tsReqItemsContainer.Name = "tsReqItemsContainer"
        Me.tsReqItemsContainer.Size = New System.Drawing.Size(388, 30)
        Me.tsReqItemsContainer.Text = "StandaloneBarDockControl1"
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Location = New System.Drawing.Point(393, 426)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(80, 17)
        Me.HScrollBar1.TabIndex = 115
        '
        'rdoStageType
        '
        Me.rdoStageType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoStageType.Location = New System.Drawing.Point(545, 8)
        Me.rdoStageType.MenuManager = Me.barMain
        Me.rdoStageType.Name = "rdoStageType"
        Me.rdoStageType.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoStageType.Properties.Appearance.Options.UseBackColor = True
        Me.rdoStageType.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoStageType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, " Standard Stage"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, " Approval Stage"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, " Rejection Stage")})
        Me.rdoStageType.Size = New System.Drawing.Size(277, 64)
        Me.rdoStageType.TabIndex = 120
        '
        'btnConfigureTypes
        '
        Me.btnConfigureTypes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnConfigureTypes.Image = CType(resources.GetObject("btnConfigureTypes.Image"), System.Drawing.Image)
        Me.btnConfigureTypes.Location = New System.Drawing.Point(14, 532)
        Me.btnConfigureTypes.Name = "btnConfigureTypes"
        Me.btnConfigureTypes.Size = New System.Drawing.Size(209, 27)
        Me.btnConfigureTypes.TabIndex = 125
        Me.btnConfigureTypes.Text = "Define Types to Apply this Stage to"
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUp.Image = CType(resources.GetObject("btnUp.Image"), System.Drawing.Image)
        Me.btnUp.Location = New System.Drawing.Point(800, 71)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(24, 24)
        Me.btnUp.TabIndex = 130
        '
        'btnDown
        '
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown.Image = CType(resources.GetObject("btnDown.Image"), System.Drawing.Image)
        Me.btnDown.Location = New System.Drawing.Point(800, 100)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(24, 24)
        Me.btnDown.TabIndex = 131
        '
        'frmArcStage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(836, 570)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.btnConfigureTypes)
        Me.Controls.Add(Me.pnlSteps)
        Me.Controls.Add(Me.HScrollBar1)
        Me.Controls.Add(Me.chkAutoApprove)
        Me.Controls.Add(Me.chkAutoReject)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtStageCode)
        Me.Controls.Add(Me.chkAutoAdvance)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtStageName)
        Me.Controls.Add(Me.lblDuration)
        Me.Controls.Add(Me.nudStageLength)
        Me.Controls.Add(Me.rdoStageType)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmArcStage"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Architectural Stage"
        CType(Me.nudStageLength.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStageLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSteps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmSteps.ResumeLayout(False)
        CType(Me.gvSteps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStageName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStageCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlSteps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSteps.ResumeLayout(False)
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoStageType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents nudStageLength As ControlsLib.DJNumericUpDown
    Friend WithEvents lblDuration As System.Windows.Forms.Label
    Friend WithEvents dgFees As DevExpress.XtraGrid.GridControl
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtStageName As ControlsLib.DJTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkAutoAdvance As ControlsLib.BMRadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtStageCode As ControlsLib.DJTextBox
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents chkAutoReject As ControlsLib.BMRadioButton
    Friend WithEvents chkAutoApprove As ControlsLib.BMRadioButton
    Friend WithEvents cmSteps As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mniAddStep As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniEditStep As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniDeleteStep As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlSteps As DevExpress.XtraEditors.PanelControl
    Friend WithEvents tsFeesContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents barMain As DevExpress.XtraBars.BarManager
    Friend WithEvents tsFees As DevExpress.XtraBars.Bar
    Friend WithEvents tsAddStep As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsEditStep As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsDeleteStep As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tsDocsContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tsReqItemsContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tsDocs As DevExpress.XtraBars.Bar
    Friend WithEvents tsDocsAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsDocsEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsDocsDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents dgSteps As ControlsLib.BMDataGridView
    Friend WithEvents gvSteps As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents rdoStageType As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents bbiInsertStep As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mniInsertStep As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnConfigureTypes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnUp As DevExpress.XtraEditors.SimpleButton
End Class
