<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNextDuesOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNextDuesOptions))
        Me.btnUpdate = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.rAllClients = New ControlsLib.BMRadioButton()
        Me.rSelectedClients = New ControlsLib.BMRadioButton()
        Me.rThisClient = New ControlsLib.BMRadioButton()
        Me.rThisUnitAccount = New ControlsLib.BMRadioButton()
        Me.clstClients = New ControlsLib.TGCheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dpStart = New ControlsLib.BMDatePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dpEnd = New ControlsLib.BMDatePicker()
        Me.btnHelp = New ControlsLib.DJButton()
        Me.SuspendLayout()
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.btnUpdate.ImageIndex = 3
        Me.btnUpdate.ImageList = Me.ImageList1
        Me.btnUpdate.Location = New System.Drawing.Point(289, 371)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(74, 27)
        Me.btnUpdate.TabIndex = 117
        Me.btnUpdate.Text = " Update"
        Me.btnUpdate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnUpdate.UseVisualStyleBackColor = False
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
        Me.ImageList1.Images.SetKeyName(10, "EnvelopeHS.png")
        Me.ImageList1.Images.SetKeyName(11, "Excel.png")
        Me.ImageList1.Images.SetKeyName(12, "help.png")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(369, 371)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 116
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'rAllClients
        '
        Me.rAllClients.AutoSize = True
        Me.rAllClients.BackColor = System.Drawing.Color.Transparent
        Me.rAllClients.Location = New System.Drawing.Point(12, 58)
        Me.rAllClients.Name = "rAllClients"
        Me.rAllClients.Size = New System.Drawing.Size(69, 17)
        Me.rAllClients.TabIndex = 118
        Me.rAllClients.Text = "All clients"
        Me.rAllClients.UseVisualStyleBackColor = False
        '
        'rSelectedClients
        '
        Me.rSelectedClients.AutoSize = True
        Me.rSelectedClients.BackColor = System.Drawing.Color.Transparent
        Me.rSelectedClients.Location = New System.Drawing.Point(12, 81)
        Me.rSelectedClients.Name = "rSelectedClients"
        Me.rSelectedClients.Size = New System.Drawing.Size(100, 17)
        Me.rSelectedClients.TabIndex = 119
        Me.rSelectedClients.Text = "Selected clients"
        Me.rSelectedClients.UseVisualStyleBackColor = False
        '
        'rThisClient
        '
        Me.rThisClient.AutoSize = True
        Me.rThisClient.BackColor = System.Drawing.Color.Transparent
        Me.rThisClient.Checked = True
        Me.rThisClient.Location = New System.Drawing.Point(12, 12)
        Me.rThisClient.Name = "rThisClient"
        Me.rThisClient.Size = New System.Drawing.Size(73, 17)
        Me.rThisClient.TabIndex = 120
        Me.rThisClient.TabStop = True
        Me.rThisClient.Text = "This client"
        Me.rThisClient.UseVisualStyleBackColor = False
        '
        'rThisUnitAccount
        '
        Me.rThisUnitAccount.AutoSize = True
        Me.rThisUnitAccount.BackColor = System.Drawing.Color.Transparent
        Me.rThisUnitAccount.Location = New System.Drawing.Point(12, 35)
        Me.rThisUnitAccount.Name = "rThisUnitAccount"
        Me.rThisUnitAccount.Size = New System.Drawing.Size(129, 17)
        Me.rThisUnitAccount.TabIndex = 121
        Me.rThisUnitAccount.Text = "This unit account only"
        Me.rThisUnitAccount.UseVisualStyleBackColor = False
        '
        'clstClients
        '
        Me.clstClients.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clstClients.CheckOnClick = True
        Me.clstClients.Enabled = False
        Me.clstClients.FormattingEnabled = True
        Me.clstClients.Location = New System.Drawing.Point(12, 104)
        Me.clstClients.Name = "clstClients"
        Me.clstClients.Size = New System.Drawing.Size(431, 214)
        Me.clstClients.TabIndex = 122
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 338)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 123
        Me.Label1.Text = "Date Range:"
        '
        'dpStart
        '
        Me.dpStart.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.dpStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpStart.Location = New System.Drawing.Point(80, 335)
        Me.dpStart.Name = "dpStart"
        Me.dpStart.Size = New System.Drawing.Size(95, 20)
        Me.dpStart.TabIndex = 124
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(183, 338)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(16, 13)
        Me.Label2.TabIndex = 125
        Me.Label2.Text = "to"
        '
        'dpEnd
        '
        Me.dpEnd.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.dpEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpEnd.Location = New System.Drawing.Point(204, 335)
        Me.dpEnd.Name = "dpEnd"
        Me.dpEnd.Size = New System.Drawing.Size(95, 20)
        Me.dpEnd.TabIndex = 126
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
        Me.btnHelp.ImageIndex = 12
        Me.btnHelp.ImageList = Me.ImageList1
        Me.btnHelp.Location = New System.Drawing.Point(12, 367)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(74, 27)
        Me.btnHelp.TabIndex = 127
        Me.btnHelp.Tag = "63"
        Me.btnHelp.Text = " Help"
        Me.btnHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'frmNextDuesOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(451, 406)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.dpEnd)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dpStart)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.clstClients)
        Me.Controls.Add(Me.rThisUnitAccount)
        Me.Controls.Add(Me.rThisClient)
        Me.Controls.Add(Me.rSelectedClients)
        Me.Controls.Add(Me.rAllClients)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNextDuesOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Next Dues Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnUpdate As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents rAllClients As ControlsLib.BMRadioButton
    Friend WithEvents rSelectedClients As ControlsLib.BMRadioButton
    Friend WithEvents rThisClient As ControlsLib.BMRadioButton
    Friend WithEvents rThisUnitAccount As ControlsLib.BMRadioButton
    Friend WithEvents clstClients As ControlsLib.TGCheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dpStart As ControlsLib.BMDatePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dpEnd As ControlsLib.BMDatePicker
    Friend WithEvents btnHelp As ControlsLib.DJButton
End Class
