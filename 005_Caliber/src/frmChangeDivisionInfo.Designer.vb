<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeDivisionInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangeDivisionInfo))
        Me.cboDivisionTypes = New ControlsLib.BMComboBox()
        Me.llDelDivType = New ControlsLib.DJLinkLabel()
        Me.txtDivisionName = New ControlsLib.DJTextBox()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cboDivisionTypes
        '
        Me.cboDivisionTypes.BackColor = System.Drawing.Color.White
        Me.cboDivisionTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDivisionTypes.FormattingEnabled = True
        Me.cboDivisionTypes.Location = New System.Drawing.Point(6, 75)
        Me.cboDivisionTypes.Name = "cboDivisionTypes"
        Me.cboDivisionTypes.Size = New System.Drawing.Size(238, 21)
        Me.cboDivisionTypes.TabIndex = 82
        '
        'llDelDivType
        '
        Me.llDelDivType.AutoSize = True
        Me.llDelDivType.BackColor = System.Drawing.Color.DarkRed
        Me.llDelDivType.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.llDelDivType.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llDelDivType.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.llDelDivType.LinkColor = System.Drawing.Color.White
        Me.llDelDivType.Location = New System.Drawing.Point(250, 79)
        Me.llDelDivType.Name = "llDelDivType"
        Me.llDelDivType.Size = New System.Drawing.Size(25, 14)
        Me.llDelDivType.TabIndex = 83
        Me.llDelDivType.TabStop = True
        Me.llDelDivType.Text = "DEL"
        Me.llDelDivType.Visible = False
        '
        'txtDivisionName
        '
        Me.txtDivisionName.BackColor = System.Drawing.Color.White
        Me.txtDivisionName.Location = New System.Drawing.Point(6, 25)
        Me.txtDivisionName.Name = "txtDivisionName"
        Me.txtDivisionName.Size = New System.Drawing.Size(238, 20)
        Me.txtDivisionName.TabIndex = 80
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(216, 112)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(59, 23)
        Me.btnCancel.TabIndex = 84
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(151, 112)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(59, 23)
        Me.btnSave.TabIndex = 85
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 8)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 86
        Me.Label1.Text = "Name:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(4, 58)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 13)
        Me.Label2.TabIndex = 87
        Me.Label2.Text = "Type of Division:"
        '
        'frmChangeDivisionInfo
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(287, 145)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.cboDivisionTypes)
        Me.Controls.Add(Me.llDelDivType)
        Me.Controls.Add(Me.txtDivisionName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmChangeDivisionInfo"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Change Division Info"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboDivisionTypes As ControlsLib.BMComboBox
    Friend WithEvents llDelDivType As ControlsLib.DJLinkLabel
    Friend WithEvents txtDivisionName As ControlsLib.DJTextBox
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
End Class
