<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEmployeeAssignments
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboManager As ControlsLib.BMComboBox
    Friend WithEvents cboManagerAssistant As ControlsLib.BMComboBox
    Friend WithEvents cboARContact As ControlsLib.BMComboBox
    Friend WithEvents cboAPContact As ControlsLib.BMComboBox
    Friend WithEvents cboDelinquencyContact As ControlsLib.BMComboBox
    Friend WithEvents cboArchitecturalContact As ControlsLib.BMComboBox
    Friend WithEvents cboInspector As ControlsLib.BMComboBox
    Friend WithEvents btnFCManager As ControlsLib.DJButton
    Friend WithEvents btnFCManagerAssistant As ControlsLib.DJButton
    Friend WithEvents btnFCARContact As ControlsLib.DJButton
    Friend WithEvents btnFCAPContact As ControlsLib.DJButton
    Friend WithEvents btnFCDelinquencyContact As ControlsLib.DJButton
    Friend WithEvents btnFCArchitecturalContact As ControlsLib.DJButton
    Friend WithEvents btnFCInspector As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmployeeAssignments))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboManager = New ControlsLib.BMComboBox()
        Me.cboManagerAssistant = New ControlsLib.BMComboBox()
        Me.cboARContact = New ControlsLib.BMComboBox()
        Me.cboAPContact = New ControlsLib.BMComboBox()
        Me.cboDelinquencyContact = New ControlsLib.BMComboBox()
        Me.cboArchitecturalContact = New ControlsLib.BMComboBox()
        Me.cboInspector = New ControlsLib.BMComboBox()
        Me.btnFCManager = New ControlsLib.DJButton()
        Me.btnFCManagerAssistant = New ControlsLib.DJButton()
        Me.btnFCARContact = New ControlsLib.DJButton()
        Me.btnFCAPContact = New ControlsLib.DJButton()
        Me.btnFCDelinquencyContact = New ControlsLib.DJButton()
        Me.btnFCArchitecturalContact = New ControlsLib.DJButton()
        Me.btnFCInspector = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnPropagateTo = New ControlsLib.DJButton()
        Me.btnUseClientSettings = New ControlsLib.DJButton()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Manager:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Manager Assistant:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "AR Contact:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(12, 101)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "AP Contact:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(12, 129)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(109, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Delinquency Contact:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(12, 157)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(109, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Architectural Contact:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(12, 185)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Inspector:"
        '
        'cboManager
        '
        Me.cboManager.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboManager.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboManager.FormattingEnabled = True
        Me.cboManager.Location = New System.Drawing.Point(122, 14)
        Me.cboManager.Name = "cboManager"
        Me.cboManager.Size = New System.Drawing.Size(180, 21)
        Me.cboManager.TabIndex = 0
        '
        'cboManagerAssistant
        '
        Me.cboManagerAssistant.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboManagerAssistant.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboManagerAssistant.FormattingEnabled = True
        Me.cboManagerAssistant.Location = New System.Drawing.Point(122, 42)
        Me.cboManagerAssistant.Name = "cboManagerAssistant"
        Me.cboManagerAssistant.Size = New System.Drawing.Size(180, 21)
        Me.cboManagerAssistant.TabIndex = 2
        '
        'cboARContact
        '
        Me.cboARContact.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboARContact.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboARContact.FormattingEnabled = True
        Me.cboARContact.Location = New System.Drawing.Point(122, 70)
        Me.cboARContact.Name = "cboARContact"
        Me.cboARContact.Size = New System.Drawing.Size(180, 21)
        Me.cboARContact.TabIndex = 4
        '
        'cboAPContact
        '
        Me.cboAPContact.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAPContact.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAPContact.FormattingEnabled = True
        Me.cboAPContact.Location = New System.Drawing.Point(122, 98)
        Me.cboAPContact.Name = "cboAPContact"
        Me.cboAPContact.Size = New System.Drawing.Size(180, 21)
        Me.cboAPContact.TabIndex = 6
        '
        'cboDelinquencyContact
        '
        Me.cboDelinquencyContact.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDelinquencyContact.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDelinquencyContact.FormattingEnabled = True
        Me.cboDelinquencyContact.Location = New System.Drawing.Point(122, 126)
        Me.cboDelinquencyContact.Name = "cboDelinquencyContact"
        Me.cboDelinquencyContact.Size = New System.Drawing.Size(180, 21)
        Me.cboDelinquencyContact.TabIndex = 8
        '
        'cboArchitecturalContact
        '
        Me.cboArchitecturalContact.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboArchitecturalContact.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboArchitecturalContact.FormattingEnabled = True
        Me.cboArchitecturalContact.Location = New System.Drawing.Point(122, 154)
        Me.cboArchitecturalContact.Name = "cboArchitecturalContact"
        Me.cboArchitecturalContact.Size = New System.Drawing.Size(180, 21)
        Me.cboArchitecturalContact.TabIndex = 10
        '
        'cboInspector
        '
        Me.cboInspector.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboInspector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInspector.FormattingEnabled = True
        Me.cboInspector.Location = New System.Drawing.Point(122, 182)
        Me.cboInspector.Name = "cboInspector"
        Me.cboInspector.Size = New System.Drawing.Size(180, 21)
        Me.cboInspector.TabIndex = 12
        '
        'btnFCManager
        '
        Me.btnFCManager.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFCManager.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFCManager.Location = New System.Drawing.Point(308, 14)
        Me.btnFCManager.Name = "btnFCManager"
        Me.btnFCManager.Size = New System.Drawing.Size(66, 21)
        Me.btnFCManager.TabIndex = 1
        Me.btnFCManager.Text = "FIELD CODES"
        Me.btnFCManager.UseVisualStyleBackColor = False
        '
        'btnFCManagerAssistant
        '
        Me.btnFCManagerAssistant.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFCManagerAssistant.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFCManagerAssistant.Location = New System.Drawing.Point(308, 42)
        Me.btnFCManagerAssistant.Name = "btnFCManagerAssistant"
        Me.btnFCManagerAssistant.Size = New System.Drawing.Size(66, 21)
        Me.btnFCManagerAssistant.TabIndex = 3
        Me.btnFCManagerAssistant.Text = "FIELD CODES"
        Me.btnFCManagerAssistant.UseVisualStyleBackColor = False
        '
        'btnFCARContact
        '
        Me.btnFCARContact.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFCARContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFCARContact.Location = New System.Drawing.Point(308, 70)
        Me.btnFCARContact.Name = "btnFCARContact"
        Me.btnFCARContact.Size = New System.Drawing.Size(66, 21)
        Me.btnFCARContact.TabIndex = 5
        Me.btnFCARContact.Text = "FIELD CODES"
        Me.btnFCARContact.UseVisualStyleBackColor = False
        '
        'btnFCAPContact
        '
        Me.btnFCAPContact.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFCAPContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFCAPContact.Location = New System.Drawing.Point(308, 98)
        Me.btnFCAPContact.Name = "btnFCAPContact"
        Me.btnFCAPContact.Size = New System.Drawing.Size(66, 21)
        Me.btnFCAPContact.TabIndex = 7
        Me.btnFCAPContact.Text = "FIELD CODES"
        Me.btnFCAPContact.UseVisualStyleBackColor = False
        '
        'btnFCDelinquencyContact
        '
        Me.btnFCDelinquencyContact.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFCDelinquencyContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFCDelinquencyContact.Location = New System.Drawing.Point(308, 126)
        Me.btnFCDelinquencyContact.Name = "btnFCDelinquencyContact"
        Me.btnFCDelinquencyContact.Size = New System.Drawing.Size(66, 21)
        Me.btnFCDelinquencyContact.TabIndex = 9
        Me.btnFCDelinquencyContact.Text = "FIELD CODES"
        Me.btnFCDelinquencyContact.UseVisualStyleBackColor = False
        '
        'btnFCArchitecturalContact
        '
        Me.btnFCArchitecturalContact.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFCArchitecturalContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFCArchitecturalContact.Location = New System.Drawing.Point(308, 154)
        Me.btnFCArchitecturalContact.Name = "btnFCArchitecturalContact"
        Me.btnFCArchitecturalContact.Size = New System.Drawing.Size(66, 21)
        Me.btnFCArchitecturalContact.TabIndex = 11
        Me.btnFCArchitecturalContact.Text = "FIELD CODES"
        Me.btnFCArchitecturalContact.UseVisualStyleBackColor = False
        '
        'btnFCInspector
        '
        Me.btnFCInspector.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFCInspector.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFCInspector.Location = New System.Drawing.Point(308, 182)
        Me.btnFCInspector.Name = "btnFCInspector"
        Me.btnFCInspector.Size = New System.Drawing.Size(66, 21)
        Me.btnFCInspector.TabIndex = 13
        Me.btnFCInspector.Text = "FIELD CODES"
        Me.btnFCInspector.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(300, 236)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 16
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
        Me.btnSave.Location = New System.Drawing.Point(220, 236)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 15
        Me.btnSave.Text = " Save"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnPropagateTo
        '
        Me.btnPropagateTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPropagateTo.ImageIndex = 3
        Me.btnPropagateTo.ImageList = Me.ImageList1
        Me.btnPropagateTo.Location = New System.Drawing.Point(12, 236)
        Me.btnPropagateTo.Name = "btnPropagateTo"
        Me.btnPropagateTo.Size = New System.Drawing.Size(118, 27)
        Me.btnPropagateTo.TabIndex = 14
        Me.btnPropagateTo.Text = " Propagate to..."
        Me.btnPropagateTo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPropagateTo.UseVisualStyleBackColor = False
        '
        'btnUseClientSettings
        '
        Me.btnUseClientSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUseClientSettings.ImageIndex = 3
        Me.btnUseClientSettings.ImageList = Me.ImageList1
        Me.btnUseClientSettings.Location = New System.Drawing.Point(12, 236)
        Me.btnUseClientSettings.Name = "btnUseClientSettings"
        Me.btnUseClientSettings.Size = New System.Drawing.Size(135, 27)
        Me.btnUseClientSettings.TabIndex = 17
        Me.btnUseClientSettings.Text = " Use Client Settings"
        Me.btnUseClientSettings.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnUseClientSettings.UseVisualStyleBackColor = False
        '
        'frmEmployeeAssignments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 271)
        Me.Controls.Add(Me.btnPropagateTo)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnFCInspector)
        Me.Controls.Add(Me.btnFCArchitecturalContact)
        Me.Controls.Add(Me.btnFCDelinquencyContact)
        Me.Controls.Add(Me.btnFCAPContact)
        Me.Controls.Add(Me.btnFCARContact)
        Me.Controls.Add(Me.btnFCManagerAssistant)
        Me.Controls.Add(Me.btnFCManager)
        Me.Controls.Add(Me.cboInspector)
        Me.Controls.Add(Me.cboArchitecturalContact)
        Me.Controls.Add(Me.cboDelinquencyContact)
        Me.Controls.Add(Me.cboAPContact)
        Me.Controls.Add(Me.cboARContact)
        Me.Controls.Add(Me.cboManagerAssistant)
        Me.Controls.Add(Me.cboManager)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnUseClientSettings)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEmployeeAssignments"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Employee Assignments"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnPropagateTo As ControlsLib.DJButton
    Friend WithEvents btnUseClientSettings As ControlsLib.DJButton

End Class
