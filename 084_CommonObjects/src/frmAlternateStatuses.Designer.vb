<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlternateStatuses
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAlternateStatuses))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lstStatuses = New ControlsLib.TGListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtStatus = New ControlsLib.DJTextBox()
        Me.btnSaveStatus = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.llAdd = New ControlsLib.DJLinkLabel()
        Me.llEdit = New ControlsLib.DJLinkLabel()
        Me.llDelete = New ControlsLib.DJLinkLabel()
        Me.btnClose = New ControlsLib.DJButton()
        CType(Me.lstStatuses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSaveStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "CheckGrammarHS.bmp")
        '
        'lstStatuses
        '
        Me.lstStatuses.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstStatuses.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstStatuses.FormattingEnabled = False
        Me.lstStatuses.Location = New System.Drawing.Point(12, 12)
        Me.lstStatuses.Name = "lstStatuses"
        Me.lstStatuses.Size = New System.Drawing.Size(540, 238)
        Me.lstStatuses.Sorted = False
        Me.lstStatuses.TabIndex = 21
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 276)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Status Text"
        '
        'txtStatus
        '
        Me.txtStatus.AcceptsReturn = False
        Me.txtStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStatus.AutoCompleteCustomSource = Nothing
        Me.txtStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtStatus.Location = New System.Drawing.Point(12, 292)
        Me.txtStatus.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.PasswordChar = ""
        Me.txtStatus.ShortCutsEnabled = False
        Me.txtStatus.Size = New System.Drawing.Size(537, 20)
        Me.txtStatus.TabIndex = 23
        Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btnSaveStatus
        '
        Me.btnSaveStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveStatus.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveStatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveStatus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveStatus.ImageKey = ""
        Me.btnSaveStatus.ImageOptions.Image = CType(resources.GetObject("btnSaveStatus.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSaveStatus.ImageOptions.ImageIndex = 0
        Me.btnSaveStatus.ImageOptions.ImageList = Me.ImageList1
        Me.btnSaveStatus.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSaveStatus.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSaveStatus.Location = New System.Drawing.Point(318, 322)
        Me.btnSaveStatus.Name = "btnSaveStatus"
        Me.btnSaveStatus.Size = New System.Drawing.Size(74, 27)
        Me.btnSaveStatus.TabIndex = 22
        Me.btnSaveStatus.Text = "Save"
        Me.btnSaveStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveStatus.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveStatus.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveStatus.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Image = CType(resources.GetObject("btnCancel.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(398, 322)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 21
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'llAdd
        '
        Me.llAdd.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llAdd.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llAdd.Appearance.Options.UseBackColor = True
        Me.llAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llAdd.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llAdd.LinkColor = System.Drawing.Color.Empty
        Me.llAdd.Location = New System.Drawing.Point(10, 254)
        Me.llAdd.Name = "llAdd"
        Me.llAdd.Size = New System.Drawing.Size(19, 13)
        Me.llAdd.TabIndex = 23
        Me.llAdd.TabStop = True
        Me.llAdd.Text = "Add"
        Me.llAdd.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'llEdit
        '
        Me.llEdit.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llEdit.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llEdit.Appearance.Options.UseBackColor = True
        Me.llEdit.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llEdit.LinkColor = System.Drawing.Color.Empty
        Me.llEdit.Location = New System.Drawing.Point(44, 254)
        Me.llEdit.Name = "llEdit"
        Me.llEdit.Size = New System.Drawing.Size(18, 13)
        Me.llEdit.TabIndex = 24
        Me.llEdit.TabStop = True
        Me.llEdit.Text = "Edit"
        Me.llEdit.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'llDelete
        '
        Me.llDelete.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llDelete.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llDelete.Appearance.Options.UseBackColor = True
        Me.llDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llDelete.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llDelete.LinkColor = System.Drawing.Color.Empty
        Me.llDelete.Location = New System.Drawing.Point(78, 254)
        Me.llDelete.Name = "llDelete"
        Me.llDelete.Size = New System.Drawing.Size(31, 13)
        Me.llDelete.TabIndex = 25
        Me.llDelete.TabStop = True
        Me.llDelete.Text = "Delete"
        Me.llDelete.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.Image = CType(resources.GetObject("btnClose.ImageOptions.Image"), System.Drawing.Image)
        Me.btnClose.ImageOptions.ImageIndex = 1
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(478, 322)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 19
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'frmAlternateStatuses
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(564, 356)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.llDelete)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.llEdit)
        Me.Controls.Add(Me.btnSaveStatus)
        Me.Controls.Add(Me.llAdd)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lstStatuses)
        Me.Controls.Add(Me.btnClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(580, 395)
        Me.Name = "frmAlternateStatuses"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Alternate Statuses"
        CType(Me.lstStatuses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSaveStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As ImageList
   Friend WithEvents btnClose As ControlsLib.DJButton
   Friend WithEvents lstStatuses As ControlsLib.TGListBox
   Friend WithEvents Label1 As Label
   Friend WithEvents txtStatus As ControlsLib.DJTextBox
   Friend WithEvents btnSaveStatus As ControlsLib.DJButton
   Friend WithEvents btnCancel As ControlsLib.DJButton
   Friend WithEvents llAdd As ControlsLib.DJLinkLabel
   Friend WithEvents llEdit As ControlsLib.DJLinkLabel
   Friend WithEvents llDelete As ControlsLib.DJLinkLabel
End Class
