<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigureOwnerSearch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigureOwnerSearch))
        Me.chkShowClientSelector = New ControlsLib.TGCheckBox()
        Me.chkIncludePriorOwners = New ControlsLib.TGCheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.clstSearchBoxes = New ControlsLib.TGCheckedListBox()
        Me.clstResultsColumns = New ControlsLib.TGCheckedListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pbColumnsMoveDown = New System.Windows.Forms.PictureBox()
        Me.pbColumnsMoveUp = New System.Windows.Forms.PictureBox()
        Me.pbSearchMoveDown = New System.Windows.Forms.PictureBox()
        Me.pbSearchMoveUp = New System.Windows.Forms.PictureBox()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        CType(Me.chkShowClientSelector, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowClientSelector.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePriorOwners, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePriorOwners.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstSearchBoxes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstResultsColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbColumnsMoveDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbColumnsMoveUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSearchMoveDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSearchMoveUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkShowClientSelector
        '
        Me.chkShowClientSelector.AutoCheck = False
        Me.chkShowClientSelector.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowClientSelector.Location = New System.Drawing.Point(15, 219)
        Me.chkShowClientSelector.Name = "chkShowClientSelector"
        Me.chkShowClientSelector.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowClientSelector.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowClientSelector.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowClientSelector.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkShowClientSelector.Properties.AutoHeight = False
        Me.chkShowClientSelector.Properties.Caption = "Show client selector before loading"
        Me.chkShowClientSelector.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowClientSelector.Size = New System.Drawing.Size(193, 17)
        Me.chkShowClientSelector.TabIndex = 0
        Me.chkShowClientSelector.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowClientSelector.UseVisualStyleBackColor = False
        '
        'chkIncludePriorOwners
        '
        Me.chkIncludePriorOwners.AutoCheck = False
        Me.chkIncludePriorOwners.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludePriorOwners.Location = New System.Drawing.Point(15, 242)
        Me.chkIncludePriorOwners.Name = "chkIncludePriorOwners"
        Me.chkIncludePriorOwners.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePriorOwners.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludePriorOwners.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludePriorOwners.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIncludePriorOwners.Properties.AutoHeight = False
        Me.chkIncludePriorOwners.Properties.Caption = "Include prior owner accounts"
        Me.chkIncludePriorOwners.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludePriorOwners.Size = New System.Drawing.Size(165, 17)
        Me.chkIncludePriorOwners.TabIndex = 1
        Me.chkIncludePriorOwners.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludePriorOwners.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Search Boxes:"
        '
        'clstSearchBoxes
        '
        Me.clstSearchBoxes.FormattingEnabled = False
        Me.clstSearchBoxes.IntegralHeight = False
        Me.clstSearchBoxes.Location = New System.Drawing.Point(15, 25)
        Me.clstSearchBoxes.Name = "clstSearchBoxes"
        Me.clstSearchBoxes.Size = New System.Drawing.Size(178, 164)
        Me.clstSearchBoxes.Sorted = False
        Me.clstSearchBoxes.TabIndex = 3
        Me.clstSearchBoxes.ThreeDCheckBoxes = False
        '
        'clstResultsColumns
        '
        Me.clstResultsColumns.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstResultsColumns.FormattingEnabled = False
        Me.clstResultsColumns.IntegralHeight = False
        Me.clstResultsColumns.Location = New System.Drawing.Point(247, 25)
        Me.clstResultsColumns.Name = "clstResultsColumns"
        Me.clstResultsColumns.Size = New System.Drawing.Size(178, 164)
        Me.clstResultsColumns.Sorted = False
        Me.clstResultsColumns.TabIndex = 5
        Me.clstResultsColumns.ThreeDCheckBoxes = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(244, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Results columns:"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        '
        'pbColumnsMoveDown
        '
        Me.pbColumnsMoveDown.BackColor = System.Drawing.Color.Transparent
        Me.pbColumnsMoveDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbColumnsMoveDown.Enabled = False
        Me.pbColumnsMoveDown.Image = CType(resources.GetObject("pbColumnsMoveDown.Image"), System.Drawing.Image)
        Me.pbColumnsMoveDown.Location = New System.Drawing.Point(431, 47)
        Me.pbColumnsMoveDown.Name = "pbColumnsMoveDown"
        Me.pbColumnsMoveDown.Size = New System.Drawing.Size(16, 16)
        Me.pbColumnsMoveDown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbColumnsMoveDown.TabIndex = 119
        Me.pbColumnsMoveDown.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbColumnsMoveDown, "Move Down")
        '
        'pbColumnsMoveUp
        '
        Me.pbColumnsMoveUp.BackColor = System.Drawing.Color.Transparent
        Me.pbColumnsMoveUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbColumnsMoveUp.Enabled = False
        Me.pbColumnsMoveUp.Image = CType(resources.GetObject("pbColumnsMoveUp.Image"), System.Drawing.Image)
        Me.pbColumnsMoveUp.Location = New System.Drawing.Point(431, 25)
        Me.pbColumnsMoveUp.Name = "pbColumnsMoveUp"
        Me.pbColumnsMoveUp.Size = New System.Drawing.Size(16, 16)
        Me.pbColumnsMoveUp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbColumnsMoveUp.TabIndex = 118
        Me.pbColumnsMoveUp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbColumnsMoveUp, "Move Up")
        '
        'pbSearchMoveDown
        '
        Me.pbSearchMoveDown.BackColor = System.Drawing.Color.Transparent
        Me.pbSearchMoveDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbSearchMoveDown.Enabled = False
        Me.pbSearchMoveDown.Image = CType(resources.GetObject("pbSearchMoveDown.Image"), System.Drawing.Image)
        Me.pbSearchMoveDown.Location = New System.Drawing.Point(199, 47)
        Me.pbSearchMoveDown.Name = "pbSearchMoveDown"
        Me.pbSearchMoveDown.Size = New System.Drawing.Size(16, 16)
        Me.pbSearchMoveDown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbSearchMoveDown.TabIndex = 117
        Me.pbSearchMoveDown.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbSearchMoveDown, "Move Down")
        '
        'pbSearchMoveUp
        '
        Me.pbSearchMoveUp.BackColor = System.Drawing.Color.Transparent
        Me.pbSearchMoveUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbSearchMoveUp.Enabled = False
        Me.pbSearchMoveUp.Image = CType(resources.GetObject("pbSearchMoveUp.Image"), System.Drawing.Image)
        Me.pbSearchMoveUp.Location = New System.Drawing.Point(199, 25)
        Me.pbSearchMoveUp.Name = "pbSearchMoveUp"
        Me.pbSearchMoveUp.Size = New System.Drawing.Size(16, 16)
        Me.pbSearchMoveUp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbSearchMoveUp.TabIndex = 116
        Me.pbSearchMoveUp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbSearchMoveUp, "Move Up")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSave.Location = New System.Drawing.Point(294, 362)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 115
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(374, 362)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 114
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'frmConfigureOwnerSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(460, 401)
        Me.Controls.Add(Me.pbColumnsMoveDown)
        Me.Controls.Add(Me.pbColumnsMoveUp)
        Me.Controls.Add(Me.pbSearchMoveDown)
        Me.Controls.Add(Me.pbSearchMoveUp)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.clstResultsColumns)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.clstSearchBoxes)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkIncludePriorOwners)
        Me.Controls.Add(Me.chkShowClientSelector)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConfigureOwnerSearch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Owner Search Configuration"
        CType(Me.chkShowClientSelector.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowClientSelector, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePriorOwners.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePriorOwners, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstSearchBoxes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstResultsColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbColumnsMoveDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbColumnsMoveUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSearchMoveDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSearchMoveUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkShowClientSelector As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludePriorOwners As ControlsLib.TGCheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents clstSearchBoxes As ControlsLib.TGCheckedListBox
    Friend WithEvents clstResultsColumns As ControlsLib.TGCheckedListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents pbSearchMoveUp As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pbSearchMoveDown As System.Windows.Forms.PictureBox
    Friend WithEvents pbColumnsMoveDown As System.Windows.Forms.PictureBox
    Friend WithEvents pbColumnsMoveUp As System.Windows.Forms.PictureBox
End Class
