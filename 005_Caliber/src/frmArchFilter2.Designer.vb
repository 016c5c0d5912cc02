<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArchFilter2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArchFilter2))
        Me.clbRequestTypes = New ControlsLib.TGCheckedListBox()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.lblReload = New System.Windows.Forms.Label()
        Me.chkFilter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCreatedByHO = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCreatedByCalUser = New DevExpress.XtraEditors.CheckEdit()
        Me.chkChkAll = New DevExpress.XtraEditors.CheckEdit()
        Me.chkUncheckAll = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.clbRequestTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCreatedByHO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCreatedByCalUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChkAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'clbRequestTypes
        '
        Me.clbRequestTypes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbRequestTypes.CheckOnClick = True
        Me.clbRequestTypes.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbRequestTypes.Enabled = False
        Me.clbRequestTypes.FormattingEnabled = False
        Me.clbRequestTypes.IntegralHeight = False
        Me.clbRequestTypes.Location = New System.Drawing.Point(13, 48)
        Me.clbRequestTypes.Name = "clbRequestTypes"
        Me.clbRequestTypes.Size = New System.Drawing.Size(533, 250)
        Me.clbRequestTypes.Sorted = False
        Me.clbRequestTypes.TabIndex = 17
        Me.clbRequestTypes.ThreeDCheckBoxes = False
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblCategory.Location = New System.Drawing.Point(12, 32)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(74, 13)
        Me.lblCategory.TabIndex = 14
        Me.lblCategory.Text = "Request Type"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.Location = New System.Drawing.Point(471, 449)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 26)
        Me.btnCancel.TabIndex = 39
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
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.Location = New System.Drawing.Point(390, 449)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 26)
        Me.btnSave.TabIndex = 38
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'lblReload
        '
        Me.lblReload.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblReload.AutoSize = True
        Me.lblReload.BackColor = System.Drawing.Color.Transparent
        Me.lblReload.Location = New System.Drawing.Point(10, 454)
        Me.lblReload.Name = "lblReload"
        Me.lblReload.Size = New System.Drawing.Size(144, 13)
        Me.lblReload.TabIndex = 48
        Me.lblReload.Text = "*** RELOAD REQUIRED ***"
        Me.lblReload.Visible = False
        '
        'chkFilter
        '
        Me.chkFilter.Location = New System.Drawing.Point(11, 10)
        Me.chkFilter.Name = "chkFilter"
        Me.chkFilter.Properties.Caption = "Filter by Request Type"
        Me.chkFilter.Size = New System.Drawing.Size(227, 19)
        Me.chkFilter.TabIndex = 49
        '
        'chkCreatedByHO
        '
        Me.chkCreatedByHO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCreatedByHO.Location = New System.Drawing.Point(11, 360)
        Me.chkCreatedByHO.Name = "chkCreatedByHO"
        Me.chkCreatedByHO.Properties.Caption = "Created by Homeowner"
        Me.chkCreatedByHO.Size = New System.Drawing.Size(227, 19)
        Me.chkCreatedByHO.TabIndex = 50
        '
        'chkCreatedByCalUser
        '
        Me.chkCreatedByCalUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCreatedByCalUser.Location = New System.Drawing.Point(11, 385)
        Me.chkCreatedByCalUser.Name = "chkCreatedByCalUser"
        Me.chkCreatedByCalUser.Properties.Caption = "Created by Caliber User"
        Me.chkCreatedByCalUser.Size = New System.Drawing.Size(227, 19)
        Me.chkCreatedByCalUser.TabIndex = 51
        '
        'chkChkAll
        '
        Me.chkChkAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkChkAll.EditValue = True
        Me.chkChkAll.Location = New System.Drawing.Point(13, 304)
        Me.chkChkAll.Name = "chkChkAll"
        Me.chkChkAll.Properties.Caption = "Check All"
        Me.chkChkAll.Size = New System.Drawing.Size(73, 19)
        Me.chkChkAll.TabIndex = 52
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAll.Location = New System.Drawing.Point(81, 304)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Size = New System.Drawing.Size(73, 19)
        Me.chkUncheckAll.TabIndex = 53
        '
        'frmArchFilter2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(558, 484)
        Me.Controls.Add(Me.chkUncheckAll)
        Me.Controls.Add(Me.chkChkAll)
        Me.Controls.Add(Me.chkCreatedByCalUser)
        Me.Controls.Add(Me.chkCreatedByHO)
        Me.Controls.Add(Me.chkFilter)
        Me.Controls.Add(Me.lblReload)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.clbRequestTypes)
        Me.Controls.Add(Me.lblCategory)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmArchFilter2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Architectural Filter"
        CType(Me.clbRequestTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCreatedByHO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCreatedByCalUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChkAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents clbRequestTypes As ControlsLib.TGCheckedListBox
    Friend WithEvents lblCategory As Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents lblReload As Label
    Friend WithEvents chkFilter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCreatedByHO As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCreatedByCalUser As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkChkAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUncheckAll As DevExpress.XtraEditors.CheckEdit
End Class
