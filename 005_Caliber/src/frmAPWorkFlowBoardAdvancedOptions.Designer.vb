<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAPWorkFlowBoardAdvancedOptions
  Inherits DevExpress.XtraEditors.XtraForm

  <System.Diagnostics.DebuggerNonUserCode()>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing Then
        If components IsNot Nothing Then
          components.Dispose()
        End If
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
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAPWorkFlowBoardAdvancedOptions))
    Me.Label1 = New System.Windows.Forms.Label()
    Me.txtThresholdAmount = New ControlsLib.DJTextBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.rAllAccounts = New System.Windows.Forms.RadioButton()
    Me.rSelectedAccounts = New System.Windows.Forms.RadioButton()
    Me.clstAccounts = New ControlsLib.TGCheckedListBox()
    Me.btnCancel = New ControlsLib.DJButton()
    Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
    Me.btnSave = New ControlsLib.DJButton()
    Me.SuspendLayout()
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Location = New System.Drawing.Point(7, 11)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(96, 13)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "Threshold Amount:"
    '
    'txtThresholdAmount
    '
    Me.txtThresholdAmount.Location = New System.Drawing.Point(104, 8)
    Me.txtThresholdAmount.Name = "txtThresholdAmount"
    Me.txtThresholdAmount.Size = New System.Drawing.Size(79, 20)
    Me.txtThresholdAmount.TabIndex = 3
    Me.txtThresholdAmount.Text = "$0.00"
    Me.txtThresholdAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.BackColor = System.Drawing.Color.Transparent
    Me.Label2.Location = New System.Drawing.Point(7, 41)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(89, 13)
    Me.Label2.TabIndex = 2
    Me.Label2.Text = "Account Options:"
    '
    'rAllAccounts
    '
    Me.rAllAccounts.AutoSize = True
    Me.rAllAccounts.BackColor = System.Drawing.Color.Transparent
    Me.rAllAccounts.Checked = True
    Me.rAllAccounts.Location = New System.Drawing.Point(23, 59)
    Me.rAllAccounts.Name = "rAllAccounts"
    Me.rAllAccounts.Size = New System.Drawing.Size(84, 17)
    Me.rAllAccounts.TabIndex = 4
    Me.rAllAccounts.TabStop = True
    Me.rAllAccounts.Text = "All Accounts"
    Me.rAllAccounts.UseVisualStyleBackColor = False
    '
    'rSelectedAccounts
    '
    Me.rSelectedAccounts.AutoSize = True
    Me.rSelectedAccounts.BackColor = System.Drawing.Color.Transparent
    Me.rSelectedAccounts.Location = New System.Drawing.Point(23, 82)
    Me.rSelectedAccounts.Name = "rSelectedAccounts"
    Me.rSelectedAccounts.Size = New System.Drawing.Size(115, 17)
    Me.rSelectedAccounts.TabIndex = 5
    Me.rSelectedAccounts.Text = "Selected Accounts"
    Me.rSelectedAccounts.UseVisualStyleBackColor = False
    '
    'clstAccounts
    '
    Me.clstAccounts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.clstAccounts.CheckOnClick = True
    Me.clstAccounts.Enabled = False
    Me.clstAccounts.FormattingEnabled = True
    Me.clstAccounts.Location = New System.Drawing.Point(23, 105)
    Me.clstAccounts.Name = "clstAccounts"
    Me.clstAccounts.Size = New System.Drawing.Size(409, 199)
    Me.clstAccounts.TabIndex = 6
    '
    'btnCancel
    '
    Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
    Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCancel.ImageIndex = 1
    Me.btnCancel.ImageList = Me.ImageList1
    Me.btnCancel.Location = New System.Drawing.Point(358, 328)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(74, 27)
    Me.btnCancel.TabIndex = 2
    Me.btnCancel.Text = "Cancel"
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
    Me.btnSave.BackColor = System.Drawing.SystemColors.Control
    Me.btnSave.ImageIndex = 0
    Me.btnSave.ImageList = Me.ImageList1
    Me.btnSave.Location = New System.Drawing.Point(278, 328)
    Me.btnSave.Name = "btnSave"
    Me.btnSave.Size = New System.Drawing.Size(74, 27)
    Me.btnSave.TabIndex = 1
    Me.btnSave.Text = "Save"
    Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.btnSave.UseVisualStyleBackColor = False
    '
    'frmAPWorkFlowBoardAdvancedOptions
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(444, 367)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.btnSave)
    Me.Controls.Add(Me.clstAccounts)
    Me.Controls.Add(Me.rSelectedAccounts)
    Me.Controls.Add(Me.rAllAccounts)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.txtThresholdAmount)
    Me.Controls.Add(Me.Label1)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "frmAPWorkFlowBoardAdvancedOptions"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "AP WorkFlow Advanced Board Options"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents txtThresholdAmount As ControlsLib.DJTextBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents rAllAccounts As System.Windows.Forms.RadioButton
  Friend WithEvents rSelectedAccounts As System.Windows.Forms.RadioButton
  Friend WithEvents clstAccounts As ControlsLib.TGCheckedListBox
  Friend WithEvents btnCancel As ControlsLib.DJButton
  Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
  Friend WithEvents btnSave As ControlsLib.DJButton
End Class
