<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAccountNumberGenerator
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAccountNumberGenerator))
        Me.chkAllowRerun = New ControlsLib.TGCheckBox()
        Me.rOverwrite = New System.Windows.Forms.RadioButton()
        Me.rMoveToAcctNum2 = New System.Windows.Forms.RadioButton()
        Me.rMoveToPrior = New System.Windows.Forms.RadioButton()
        Me.btnRun = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New ControlsLib.DJLinkLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkDoNotOverwrite = New ControlsLib.TGCheckBox()
        Me.gcMain = New DevExpress.XtraGrid.GridControl()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.chkAllowRerun, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowRerun.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRun, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoNotOverwrite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoNotOverwrite.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkAllowRerun
        '
        Me.chkAllowRerun.AutoCheck = False
        Me.chkAllowRerun.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowRerun.Location = New System.Drawing.Point(360, 336)
        Me.chkAllowRerun.Name = "chkAllowRerun"
        Me.chkAllowRerun.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowRerun.Properties.Appearance.Options.UseBackColor = True
        Me.chkAllowRerun.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllowRerun.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkAllowRerun.Properties.Caption = "Allow rerunning for clients that have already been run"
        Me.chkAllowRerun.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkAllowRerun.Size = New System.Drawing.Size(297, 19)
        Me.chkAllowRerun.TabIndex = 8
        Me.chkAllowRerun.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowRerun.UseVisualStyleBackColor = False
        '
        'rOverwrite
        '
        Me.rOverwrite.AutoSize = True
        Me.rOverwrite.BackColor = System.Drawing.Color.Transparent
        Me.rOverwrite.Location = New System.Drawing.Point(360, 300)
        Me.rOverwrite.Name = "rOverwrite"
        Me.rOverwrite.Size = New System.Drawing.Size(200, 17)
        Me.rOverwrite.TabIndex = 9
        Me.rOverwrite.Text = "Overwrite existing Account Numbers"
        Me.rOverwrite.UseVisualStyleBackColor = False
        '
        'rMoveToAcctNum2
        '
        Me.rMoveToAcctNum2.AutoSize = True
        Me.rMoveToAcctNum2.BackColor = System.Drawing.Color.Transparent
        Me.rMoveToAcctNum2.Checked = True
        Me.rMoveToAcctNum2.Location = New System.Drawing.Point(360, 254)
        Me.rMoveToAcctNum2.Name = "rMoveToAcctNum2"
        Me.rMoveToAcctNum2.Size = New System.Drawing.Size(307, 17)
        Me.rMoveToAcctNum2.TabIndex = 10
        Me.rMoveToAcctNum2.TabStop = True
        Me.rMoveToAcctNum2.Text = "Move existing Account Numbers to [AccountNumber2] field"
        Me.rMoveToAcctNum2.UseVisualStyleBackColor = False
        '
        'rMoveToPrior
        '
        Me.rMoveToPrior.AutoSize = True
        Me.rMoveToPrior.BackColor = System.Drawing.Color.Transparent
        Me.rMoveToPrior.Location = New System.Drawing.Point(360, 277)
        Me.rMoveToPrior.Name = "rMoveToPrior"
        Me.rMoveToPrior.Size = New System.Drawing.Size(323, 17)
        Me.rMoveToPrior.TabIndex = 11
        Me.rMoveToPrior.Text = "Move existing Account Numbers to [PriorAccountNumber] field"
        Me.rMoveToPrior.UseVisualStyleBackColor = False
        '
        'btnRun
        '
        Me.btnRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRun.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRun.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRun.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRun.ImageKey = ""
        Me.btnRun.ImageOptions.ImageIndex = 0
        Me.btnRun.ImageOptions.ImageList = Me.ImageList1
        Me.btnRun.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.MiddleRight
        Me.btnRun.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnRun.Location = New System.Drawing.Point(523, 387)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(74, 27)
        Me.btnRun.TabIndex = 12
        Me.btnRun.Text = "Run"
        Me.btnRun.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRun.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRun.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRun.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "RightArrow2HS.bmp")
        Me.ImageList1.Images.SetKeyName(1, "ClosePreviewHS.bmp")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 1
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.MiddleRight
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(603, 387)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 13
        Me.btnClose.Text = " Cancel"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(351, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(326, 64)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Owner account numbers must be generated before lockbox or other banking integratio" & _
    "ns will run correctly for each new client. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please re" & _
    "ad the document at the following link:"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.ActiveLinkColor = System.Drawing.Color.Empty
        Me.LinkLabel1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Appearance.Options.UseBackColor = True
        Me.LinkLabel1.DisabledLinkColor = System.Drawing.Color.Empty
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Empty
        Me.LinkLabel1.Location = New System.Drawing.Point(354, 76)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(167, 13)
        Me.LinkLabel1.TabIndex = 15
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Caliber Account Numbering System"
        Me.LinkLabel1.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(351, 236)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Options:"
        '
        'chkDoNotOverwrite
        '
        Me.chkDoNotOverwrite.AutoCheck = False
        Me.chkDoNotOverwrite.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDoNotOverwrite.Enabled = False
        Me.chkDoNotOverwrite.Location = New System.Drawing.Point(385, 357)
        Me.chkDoNotOverwrite.Name = "chkDoNotOverwrite"
        Me.chkDoNotOverwrite.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDoNotOverwrite.Properties.Appearance.Options.UseBackColor = True
        Me.chkDoNotOverwrite.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDoNotOverwrite.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkDoNotOverwrite.Properties.Caption = "Don't overwrite previously generated account numbers"
        Me.chkDoNotOverwrite.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkDoNotOverwrite.Size = New System.Drawing.Size(292, 19)
        Me.chkDoNotOverwrite.TabIndex = 17
        Me.chkDoNotOverwrite.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDoNotOverwrite.UseVisualStyleBackColor = False
        '
        'gcMain
        '
        Me.gcMain.Dock = System.Windows.Forms.DockStyle.Left
        Me.gcMain.Location = New System.Drawing.Point(0, 0)
        Me.gcMain.MainView = Me.gvMain
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(339, 422)
        Me.gcMain.TabIndex = 18
        Me.gcMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        '
        'gvMain
        '
        Me.gvMain.GridControl = Me.gcMain
        Me.gvMain.Name = "gvMain"
        Me.gvMain.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.True
        Me.gvMain.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.True
        Me.gvMain.OptionsBehavior.Editable = False
        Me.gvMain.OptionsBehavior.ReadOnly = True
        Me.gvMain.OptionsDetail.EnableMasterViewMode = False
        Me.gvMain.OptionsSelection.CheckBoxSelectorColumnWidth = 30
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvMain.OptionsSelection.MultiSelect = True
        Me.gvMain.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.gvMain.OptionsView.EnableAppearanceOddRow = True
        Me.gvMain.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.OptionsView.ShowIndicator = False
        '
        'frmAccountNumberGenerator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(685, 422)
        Me.Controls.Add(Me.gcMain)
        Me.Controls.Add(Me.chkDoNotOverwrite)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnRun)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.rMoveToPrior)
        Me.Controls.Add(Me.rMoveToAcctNum2)
        Me.Controls.Add(Me.rOverwrite)
        Me.Controls.Add(Me.chkAllowRerun)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAccountNumberGenerator"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Account Number Generator"
        CType(Me.chkAllowRerun.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowRerun, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRun, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDoNotOverwrite.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDoNotOverwrite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkAllowRerun As ControlsLib.TGCheckBox
    Friend WithEvents rOverwrite As System.Windows.Forms.RadioButton
    Friend WithEvents rMoveToAcctNum2 As System.Windows.Forms.RadioButton
    Friend WithEvents rMoveToPrior As System.Windows.Forms.RadioButton
    Friend WithEvents btnRun As ControlsLib.DJButton
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As ControlsLib.DJLinkLabel
    Friend WithEvents Label2 As Label
    Friend WithEvents chkDoNotOverwrite As ControlsLib.TGCheckBox
    Friend WithEvents gcMain As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
End Class
