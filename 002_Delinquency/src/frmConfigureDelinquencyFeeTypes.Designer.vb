<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigureDelinquencyFeeTypes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigureDelinquencyFeeTypes))
        Me.lstFeeTypes = New ControlsLib.TGListBox()
        Me.cmTypes = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddFeeTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditFeeTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteFeeTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnClose = New ControlsLib.DJButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.llAdd = New ControlsLib.DJLinkLabel()
        Me.llEdit = New ControlsLib.DJLinkLabel()
        Me.llDelete = New ControlsLib.DJLinkLabel()
        CType(Me.lstFeeTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmTypes.SuspendLayout()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstFeeTypes
        '
        Me.lstFeeTypes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFeeTypes.ContextMenuStrip = Me.cmTypes
        Me.lstFeeTypes.FormattingEnabled = False
        Me.lstFeeTypes.Location = New System.Drawing.Point(12, 92)
        Me.lstFeeTypes.Name = "lstFeeTypes"
        Me.lstFeeTypes.Size = New System.Drawing.Size(356, 303)
        Me.lstFeeTypes.Sorted = True
        Me.lstFeeTypes.TabIndex = 0
        '
        'cmTypes
        '
        Me.cmTypes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddFeeTypeToolStripMenuItem, Me.EditFeeTypeToolStripMenuItem, Me.DeleteFeeTypeToolStripMenuItem})
        Me.cmTypes.Name = "cmTypes"
        Me.cmTypes.Size = New System.Drawing.Size(157, 70)
        '
        'AddFeeTypeToolStripMenuItem
        '
        Me.AddFeeTypeToolStripMenuItem.Name = "AddFeeTypeToolStripMenuItem"
        Me.AddFeeTypeToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.AddFeeTypeToolStripMenuItem.Text = "Add Fee Type"
        '
        'EditFeeTypeToolStripMenuItem
        '
        Me.EditFeeTypeToolStripMenuItem.Name = "EditFeeTypeToolStripMenuItem"
        Me.EditFeeTypeToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.EditFeeTypeToolStripMenuItem.Text = "Edit Fee Type"
        '
        'DeleteFeeTypeToolStripMenuItem
        '
        Me.DeleteFeeTypeToolStripMenuItem.Name = "DeleteFeeTypeToolStripMenuItem"
        Me.DeleteFeeTypeToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.DeleteFeeTypeToolStripMenuItem.Text = "Delete Fee Type"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(356, 78)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(10, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Delinquency Fee Types"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageIndex = 3
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageList = Me.ImageList2
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(294, 414)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 43
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList2.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        '
        'llAdd
        '
        Me.llAdd.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llAdd.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llAdd.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llAdd.LinkColor = System.Drawing.Color.Empty
        Me.llAdd.Location = New System.Drawing.Point(12, 398)
        Me.llAdd.Name = "llAdd"
        Me.llAdd.Size = New System.Drawing.Size(19, 13)
        Me.llAdd.TabIndex = 44
        Me.llAdd.TabStop = True
        Me.llAdd.Text = "Add"
        Me.llAdd.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'llEdit
        '
        Me.llEdit.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llEdit.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llEdit.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llEdit.LinkColor = System.Drawing.Color.Empty
        Me.llEdit.Location = New System.Drawing.Point(44, 398)
        Me.llEdit.Name = "llEdit"
        Me.llEdit.Size = New System.Drawing.Size(18, 13)
        Me.llEdit.TabIndex = 45
        Me.llEdit.TabStop = True
        Me.llEdit.Text = "Edit"
        Me.llEdit.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'llDelete
        '
        Me.llDelete.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llDelete.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llDelete.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llDelete.LinkColor = System.Drawing.Color.Empty
        Me.llDelete.Location = New System.Drawing.Point(73, 398)
        Me.llDelete.Name = "llDelete"
        Me.llDelete.Size = New System.Drawing.Size(31, 13)
        Me.llDelete.TabIndex = 46
        Me.llDelete.TabStop = True
        Me.llDelete.Text = "Delete"
        Me.llDelete.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'frmConfigureDelinquencyFeeTypes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(380, 453)
        Me.Controls.Add(Me.llDelete)
        Me.Controls.Add(Me.llEdit)
        Me.Controls.Add(Me.llAdd)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstFeeTypes)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConfigureDelinquencyFeeTypes"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Delinquency Fee Types"
        CType(Me.lstFeeTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmTypes.ResumeLayout(False)
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstFeeTypes As ControlsLib.TGListBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents ImageList2 As ImageList
    Friend WithEvents cmTypes As ContextMenuStrip
    Friend WithEvents AddFeeTypeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EditFeeTypeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteFeeTypeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents llAdd As ControlsLib.DJLinkLabel
    Friend WithEvents llEdit As ControlsLib.DJLinkLabel
    Friend WithEvents llDelete As ControlsLib.DJLinkLabel
End Class
