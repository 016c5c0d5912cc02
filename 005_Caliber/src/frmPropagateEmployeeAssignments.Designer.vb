<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPropagateEmployeeAssignments
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(Disposing)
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPropagateEmployeeAssignments))
        Me.rAllClients = New ControlsLib.BMRadioButton()
        Me.rSelClients = New ControlsLib.BMRadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkPropClients = New ControlsLib.TGCheckBox()
        Me.clstClients = New ControlsLib.TGCheckedListBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkPropGroups = New ControlsLib.TGCheckBox()
        Me.rSelGroups = New ControlsLib.BMRadioButton()
        Me.rAllGroups = New ControlsLib.BMRadioButton()
        Me.clstGroups = New ControlsLib.TGCheckedListBox()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'rAllClients
        '
        Me.rAllClients.AutoSize = True
        Me.rAllClients.BackColor = System.Drawing.Color.Transparent
        Me.rAllClients.Checked = True
        Me.rAllClients.Enabled = False
        Me.rAllClients.Location = New System.Drawing.Point(25, 22)
        Me.rAllClients.Name = "rAllClients"
        Me.rAllClients.Size = New System.Drawing.Size(96, 17)
        Me.rAllClients.TabIndex = 0
        Me.rAllClients.TabStop = True
        Me.rAllClients.Text = "all other Clients"
        Me.rAllClients.UseVisualStyleBackColor = False
        '
        'rSelClients
        '
        Me.rSelClients.AutoSize = True
        Me.rSelClients.BackColor = System.Drawing.Color.Transparent
        Me.rSelClients.Enabled = False
        Me.rSelClients.Location = New System.Drawing.Point(25, 41)
        Me.rSelClients.Name = "rSelClients"
        Me.rSelClients.Size = New System.Drawing.Size(99, 17)
        Me.rSelClients.TabIndex = 1
        Me.rSelClients.Text = "selected Clients"
        Me.rSelClients.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.chkPropClients)
        Me.Panel1.Controls.Add(Me.rSelClients)
        Me.Panel1.Controls.Add(Me.rAllClients)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(164, 63)
        Me.Panel1.TabIndex = 3
        '
        'chkPropClients
        '
        Me.chkPropClients.AutoSize = True
        Me.chkPropClients.Location = New System.Drawing.Point(3, 3)
        Me.chkPropClients.Name = "chkPropClients"
        Me.chkPropClients.Size = New System.Drawing.Size(148, 17)
        Me.chkPropClients.TabIndex = 2
        Me.chkPropClients.Text = "Propagate to other Clients"
        Me.chkPropClients.UseVisualStyleBackColor = False
        '
        'clstClients
        '
        Me.clstClients.CheckOnClick = True
        Me.clstClients.Enabled = False
        Me.clstClients.FormattingEnabled = True
        Me.clstClients.Location = New System.Drawing.Point(55, 76)
        Me.clstClients.Name = "clstClients"
        Me.clstClients.Size = New System.Drawing.Size(190, 169)
        Me.clstClients.TabIndex = 4
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.chkPropGroups)
        Me.Panel2.Controls.Add(Me.rSelGroups)
        Me.Panel2.Controls.Add(Me.rAllGroups)
        Me.Panel2.Location = New System.Drawing.Point(283, 12)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(164, 65)
        Me.Panel2.TabIndex = 5
        '
        'chkPropGroups
        '
        Me.chkPropGroups.AutoSize = True
        Me.chkPropGroups.Location = New System.Drawing.Point(3, 3)
        Me.chkPropGroups.Name = "chkPropGroups"
        Me.chkPropGroups.Size = New System.Drawing.Size(124, 17)
        Me.chkPropGroups.TabIndex = 3
        Me.chkPropGroups.Text = "Propagate to Groups"
        Me.chkPropGroups.UseVisualStyleBackColor = False
        '
        'rSelGroups
        '
        Me.rSelGroups.AutoSize = True
        Me.rSelGroups.BackColor = System.Drawing.Color.Transparent
        Me.rSelGroups.Enabled = False
        Me.rSelGroups.Location = New System.Drawing.Point(25, 41)
        Me.rSelGroups.Name = "rSelGroups"
        Me.rSelGroups.Size = New System.Drawing.Size(102, 17)
        Me.rSelGroups.TabIndex = 1
        Me.rSelGroups.Text = "selected Groups"
        Me.rSelGroups.UseVisualStyleBackColor = False
        '
        'rAllGroups
        '
        Me.rAllGroups.AutoSize = True
        Me.rAllGroups.BackColor = System.Drawing.Color.Transparent
        Me.rAllGroups.Checked = True
        Me.rAllGroups.Enabled = False
        Me.rAllGroups.Location = New System.Drawing.Point(25, 22)
        Me.rAllGroups.Name = "rAllGroups"
        Me.rAllGroups.Size = New System.Drawing.Size(135, 17)
        Me.rAllGroups.TabIndex = 0
        Me.rAllGroups.TabStop = True
        Me.rAllGroups.Text = "all Groups for this Client"
        Me.rAllGroups.UseVisualStyleBackColor = False
        '
        'clstGroups
        '
        Me.clstGroups.CheckOnClick = True
        Me.clstGroups.Enabled = False
        Me.clstGroups.FormattingEnabled = True
        Me.clstGroups.Location = New System.Drawing.Point(328, 76)
        Me.clstGroups.Name = "clstGroups"
        Me.clstGroups.Size = New System.Drawing.Size(190, 169)
        Me.clstGroups.TabIndex = 6
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(444, 259)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 18
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(364, 259)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 17
        Me.btnSave.Text = " Save"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'frmPropagateEmployeeAssignments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(530, 298)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.clstGroups)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.clstClients)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPropagateEmployeeAssignments"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Propagate Employee Assignments"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents rAllClients As ControlsLib.BMRadioButton
    Friend WithEvents rSelClients As ControlsLib.BMRadioButton
    Friend WithEvents Panel1 As Panel
    Friend WithEvents chkPropClients As ControlsLib.TGCheckBox
    Friend WithEvents clstClients As ControlsLib.TGCheckedListBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents chkPropGroups As ControlsLib.TGCheckBox
    Friend WithEvents rSelGroups As ControlsLib.BMRadioButton
    Friend WithEvents rAllGroups As ControlsLib.BMRadioButton
    Friend WithEvents clstGroups As ControlsLib.TGCheckedListBox
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
End Class
