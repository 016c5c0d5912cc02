<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportChangesAffected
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportChangesAffected))
        Me.clbClients = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.clbUsers = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.chkAllClient = New DevExpress.XtraEditors.CheckEdit()
        Me.UnCheckAllClient = New DevExpress.XtraEditors.CheckEdit()
        Me.uncheckAllUser = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAllUser = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.clbClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllClient.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UnCheckAllClient.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uncheckAllUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'clbClients
        '
        Me.clbClients.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbClients.Location = New System.Drawing.Point(12, 61)
        Me.clbClients.Name = "clbClients"
        Me.clbClients.Size = New System.Drawing.Size(430, 367)
        Me.clbClients.TabIndex = 0
        '
        'clbUsers
        '
        Me.clbUsers.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbUsers.Location = New System.Drawing.Point(482, 61)
        Me.clbUsers.Name = "clbUsers"
        Me.clbUsers.Size = New System.Drawing.Size(376, 367)
        Me.clbUsers.TabIndex = 1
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
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 3
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(676, 443)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 27)
        Me.btnSave.TabIndex = 69
        Me.btnSave.Text = "Propagate"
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
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(784, 443)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 70
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(12, 12)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(731, 13)
        Me.LabelControl1.TabIndex = 71
        Me.LabelControl1.Text = "The report changes you have made may not be reflected on the displayed Clients and" & _
    " Users.  You may propagate these changes to the selected clients."
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(12, 42)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(279, 13)
        Me.LabelControl2.TabIndex = 72
        Me.LabelControl2.Text = "Checked Clients will have Report List settings overwritten."
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(482, 42)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(274, 13)
        Me.LabelControl3.TabIndex = 73
        Me.LabelControl3.Text = "Checked Users will have Report List settings overwritten."
        '
        'chkAllClient
        '
        Me.chkAllClient.EditValue = True
        Me.chkAllClient.Location = New System.Drawing.Point(14, 431)
        Me.chkAllClient.Name = "chkAllClient"
        Me.chkAllClient.Properties.Caption = "Check All"
        Me.chkAllClient.Size = New System.Drawing.Size(75, 19)
        Me.chkAllClient.TabIndex = 74
        '
        'UnCheckAllClient
        '
        Me.UnCheckAllClient.Location = New System.Drawing.Point(14, 448)
        Me.UnCheckAllClient.Name = "UnCheckAllClient"
        Me.UnCheckAllClient.Properties.Caption = "Uncheck All"
        Me.UnCheckAllClient.Size = New System.Drawing.Size(75, 19)
        Me.UnCheckAllClient.TabIndex = 75
        '
        'uncheckAllUser
        '
        Me.uncheckAllUser.Location = New System.Drawing.Point(482, 448)
        Me.uncheckAllUser.Name = "uncheckAllUser"
        Me.uncheckAllUser.Properties.Caption = "Uncheck All"
        Me.uncheckAllUser.Size = New System.Drawing.Size(75, 19)
        Me.uncheckAllUser.TabIndex = 77
        '
        'chkAllUser
        '
        Me.chkAllUser.EditValue = True
        Me.chkAllUser.Location = New System.Drawing.Point(482, 431)
        Me.chkAllUser.Name = "chkAllUser"
        Me.chkAllUser.Properties.Caption = "Check All"
        Me.chkAllUser.Size = New System.Drawing.Size(75, 19)
        Me.chkAllUser.TabIndex = 76
        '
        'frmReportChangesAffected
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(870, 482)
        Me.Controls.Add(Me.uncheckAllUser)
        Me.Controls.Add(Me.chkAllUser)
        Me.Controls.Add(Me.UnCheckAllClient)
        Me.Controls.Add(Me.chkAllClient)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.clbUsers)
        Me.Controls.Add(Me.clbClients)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmReportChangesAffected"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Propagate Report Settings"
        CType(Me.clbClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllClient.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UnCheckAllClient.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uncheckAllUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents clbClients As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents clbUsers As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkAllClient As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UnCheckAllClient As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uncheckAllUser As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAllUser As DevExpress.XtraEditors.CheckEdit
End Class
