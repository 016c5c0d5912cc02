<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilterDelinquencyMisc
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Me.cboDelinquencyProcess = New ControlsLib.BMComboBox()
        Me.lblDelProcess = New System.Windows.Forms.Label()
        Me.lblInspectors = New System.Windows.Forms.Label()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.chkOpen = New ControlsLib.TGCheckBox()
        Me.chkClosed = New ControlsLib.TGCheckBox()
        Me.clbStages = New ControlsLib.TGCheckedListBox()
        Me.chkUncheckAllStages = New ControlsLib.TGCheckBox()
        Me.chkCheckAllStages = New ControlsLib.TGCheckBox()
        Me.SuspendLayout()
        '
        'cboDelinquencyProcess
        '
        Me.cboDelinquencyProcess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDelinquencyProcess.FormattingEnabled = True
        Me.cboDelinquencyProcess.Location = New System.Drawing.Point(5, 80)
        Me.cboDelinquencyProcess.Name = "cboDelinquencyProcess"
        Me.cboDelinquencyProcess.Size = New System.Drawing.Size(173, 21)
        Me.cboDelinquencyProcess.TabIndex = 1
        '
        'lblDelProcess
        '
        Me.lblDelProcess.AutoSize = True
        Me.lblDelProcess.BackColor = System.Drawing.Color.Transparent
        Me.lblDelProcess.Location = New System.Drawing.Point(4, 64)
        Me.lblDelProcess.Name = "lblDelProcess"
        Me.lblDelProcess.Size = New System.Drawing.Size(110, 13)
        Me.lblDelProcess.TabIndex = 2
        Me.lblDelProcess.Text = "Delinquency Process:"
        '
        'lblInspectors
        '
        Me.lblInspectors.AutoSize = True
        Me.lblInspectors.BackColor = System.Drawing.Color.Transparent
        Me.lblInspectors.Location = New System.Drawing.Point(4, 4)
        Me.lblInspectors.Name = "lblInspectors"
        Me.lblInspectors.Size = New System.Drawing.Size(102, 13)
        Me.lblInspectors.TabIndex = 4
        Me.lblInspectors.Text = "Delinquency Status:"
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblCategory.Location = New System.Drawing.Point(4, 106)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(100, 13)
        Me.lblCategory.TabIndex = 6
        Me.lblCategory.Text = "Delinquency Stage:"
        '
        'chkOpen
        '
        Me.chkOpen.AutoSize = True
        Me.chkOpen.BackColor = System.Drawing.Color.Transparent
        Me.chkOpen.Checked = True
        Me.chkOpen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOpen.Location = New System.Drawing.Point(23, 23)
        Me.chkOpen.Name = "chkOpen"
        Me.chkOpen.Size = New System.Drawing.Size(122, 17)
        Me.chkOpen.TabIndex = 7
        Me.chkOpen.Text = "Open Delinquencies"
        Me.chkOpen.UseVisualStyleBackColor = False
        '
        'chkClosed
        '
        Me.chkClosed.AutoSize = True
        Me.chkClosed.BackColor = System.Drawing.Color.Transparent
        Me.chkClosed.Location = New System.Drawing.Point(23, 42)
        Me.chkClosed.Name = "chkClosed"
        Me.chkClosed.Size = New System.Drawing.Size(128, 17)
        Me.chkClosed.TabIndex = 8
        Me.chkClosed.Text = "Closed Delinquencies"
        Me.chkClosed.UseVisualStyleBackColor = False
        '
        'clbStages
        '
        Me.clbStages.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbStages.CheckOnClick = True
        Me.clbStages.FormattingEnabled = True
        Me.clbStages.Location = New System.Drawing.Point(5, 122)
        Me.clbStages.Name = "clbStages"
        Me.clbStages.Size = New System.Drawing.Size(173, 124)
        Me.clbStages.TabIndex = 9
        '
        'chkUncheckAllStages
        '
        Me.chkUncheckAllStages.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAllStages.AutoSize = True
        Me.chkUncheckAllStages.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAllStages.Location = New System.Drawing.Point(5, 276)
        Me.chkUncheckAllStages.Name = "chkUncheckAllStages"
        Me.chkUncheckAllStages.Size = New System.Drawing.Size(84, 17)
        Me.chkUncheckAllStages.TabIndex = 25
        Me.chkUncheckAllStages.TabStop = False
        Me.chkUncheckAllStages.Text = "Uncheck All"
        Me.chkUncheckAllStages.UseVisualStyleBackColor = False
        '
        'chkCheckAllStages
        '
        Me.chkCheckAllStages.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAllStages.AutoSize = True
        Me.chkCheckAllStages.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAllStages.Checked = True
        Me.chkCheckAllStages.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCheckAllStages.Location = New System.Drawing.Point(5, 260)
        Me.chkCheckAllStages.Name = "chkCheckAllStages"
        Me.chkCheckAllStages.Size = New System.Drawing.Size(71, 17)
        Me.chkCheckAllStages.TabIndex = 24
        Me.chkCheckAllStages.TabStop = False
        Me.chkCheckAllStages.Text = "Check All"
        Me.chkCheckAllStages.UseVisualStyleBackColor = False
        '
        'frmFilterDelinquencyMisc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.chkUncheckAllStages)
        Me.Controls.Add(Me.chkCheckAllStages)
        Me.Controls.Add(Me.clbStages)
        Me.Controls.Add(Me.chkClosed)
        Me.Controls.Add(Me.chkOpen)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.lblInspectors)
        Me.Controls.Add(Me.cboDelinquencyProcess)
        Me.Controls.Add(Me.lblDelProcess)
        Me.MinimumSize = New System.Drawing.Size(186, 296)
        Me.Name = "frmFilterDelinquencyMisc"
        Me.Size = New System.Drawing.Size(186, 296)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cboDelinquencyProcess As ControlsLib.BMComboBox
    Friend WithEvents lblDelProcess As System.Windows.Forms.Label
    Friend WithEvents lblInspectors As System.Windows.Forms.Label
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents chkOpen As ControlsLib.TGCheckBox
    Friend WithEvents chkClosed As ControlsLib.TGCheckBox
    Friend WithEvents clbStages As ControlsLib.TGCheckedListBox
    Friend WithEvents chkUncheckAllStages As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAllStages As ControlsLib.TGCheckBox
#End Region


End Class
