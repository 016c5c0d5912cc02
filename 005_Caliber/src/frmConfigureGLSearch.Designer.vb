<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigureGLSearch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigureGLSearch))
        Me.pbColumnsMoveDown = New System.Windows.Forms.PictureBox()
        Me.pbColumnsMoveUp = New System.Windows.Forms.PictureBox()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.clstResultsColumns = New ControlsLib.TGCheckedListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkUseClientCode = New ControlsLib.TGCheckBox()
        CType(Me.pbColumnsMoveDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbColumnsMoveUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstResultsColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseClientCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseClientCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbColumnsMoveDown
        '
        Me.pbColumnsMoveDown.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbColumnsMoveDown.BackColor = System.Drawing.Color.Transparent
        Me.pbColumnsMoveDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbColumnsMoveDown.Enabled = False
        Me.pbColumnsMoveDown.Image = CType(resources.GetObject("pbColumnsMoveDown.Image"), System.Drawing.Image)
        Me.pbColumnsMoveDown.Location = New System.Drawing.Point(196, 46)
        Me.pbColumnsMoveDown.Name = "pbColumnsMoveDown"
        Me.pbColumnsMoveDown.Size = New System.Drawing.Size(16, 16)
        Me.pbColumnsMoveDown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbColumnsMoveDown.TabIndex = 125
        Me.pbColumnsMoveDown.TabStop = False
        '
        'pbColumnsMoveUp
        '
        Me.pbColumnsMoveUp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbColumnsMoveUp.BackColor = System.Drawing.Color.Transparent
        Me.pbColumnsMoveUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbColumnsMoveUp.Enabled = False
        Me.pbColumnsMoveUp.Image = CType(resources.GetObject("pbColumnsMoveUp.Image"), System.Drawing.Image)
        Me.pbColumnsMoveUp.Location = New System.Drawing.Point(196, 24)
        Me.pbColumnsMoveUp.Name = "pbColumnsMoveUp"
        Me.pbColumnsMoveUp.Size = New System.Drawing.Size(16, 16)
        Me.pbColumnsMoveUp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbColumnsMoveUp.TabIndex = 124
        Me.pbColumnsMoveUp.TabStop = False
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
        Me.btnSave.Location = New System.Drawing.Point(59, 254)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 123
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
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
        Me.btnCancel.Location = New System.Drawing.Point(139, 254)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 122
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'clstResultsColumns
        '
        Me.clstResultsColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clstResultsColumns.FormattingEnabled = False
        Me.clstResultsColumns.IntegralHeight = False
        Me.clstResultsColumns.Location = New System.Drawing.Point(12, 24)
        Me.clstResultsColumns.Name = "clstResultsColumns"
        Me.clstResultsColumns.Size = New System.Drawing.Size(178, 174)
        Me.clstResultsColumns.Sorted = False
        Me.clstResultsColumns.TabIndex = 121
        Me.clstResultsColumns.ThreeDCheckBoxes = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(9, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 13)
        Me.Label2.TabIndex = 120
        Me.Label2.Text = "Results columns:"
        '
        'chkUseClientCode
        '
        Me.chkUseClientCode.AutoCheck = False
        Me.chkUseClientCode.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkUseClientCode.Location = New System.Drawing.Point(12, 214)
        Me.chkUseClientCode.Name = "chkUseClientCode"
        Me.chkUseClientCode.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUseClientCode.Properties.Appearance.Options.UseBackColor = True
        Me.chkUseClientCode.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUseClientCode.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseClientCode.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUseClientCode.Properties.AutoHeight = False
        Me.chkUseClientCode.Properties.Caption = "Use Client CODE instead of Client NAME"
        Me.chkUseClientCode.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseClientCode.Size = New System.Drawing.Size(178, 34)
        Me.chkUseClientCode.TabIndex = 126
        Me.chkUseClientCode.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkUseClientCode.UseVisualStyleBackColor = False
        '
        'frmConfigureGLSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(225, 293)
        Me.Controls.Add(Me.chkUseClientCode)
        Me.Controls.Add(Me.pbColumnsMoveDown)
        Me.Controls.Add(Me.pbColumnsMoveUp)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.clstResultsColumns)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConfigureGLSearch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "GL Search Configuration"
        CType(Me.pbColumnsMoveDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbColumnsMoveUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstResultsColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseClientCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseClientCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pbColumnsMoveDown As PictureBox
    Friend WithEvents pbColumnsMoveUp As PictureBox
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents clstResultsColumns As ControlsLib.TGCheckedListBox
    Friend WithEvents Label2 As Label
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents chkUseClientCode As ControlsLib.TGCheckBox
End Class
