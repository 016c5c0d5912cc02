<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmBackgroundPreferences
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBackgroundPreferences))
        Me.lblHome = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDivision = New System.Windows.Forms.Label()
        Me.lblClient = New System.Windows.Forms.Label()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.lblAccount = New System.Windows.Forms.Label()
        Me.txtHome = New ControlsLib.DJTextBox()
        Me.btnHome = New ControlsLib.DJButton()
        Me.cboHome = New ControlsLib.BMComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboDivision = New ControlsLib.BMComboBox()
        Me.btnDivision = New ControlsLib.DJButton()
        Me.txtDivision = New ControlsLib.DJTextBox()
        Me.cboClient = New ControlsLib.BMComboBox()
        Me.btnClient = New ControlsLib.DJButton()
        Me.txtClient = New ControlsLib.DJTextBox()
        Me.cboGroup = New ControlsLib.BMComboBox()
        Me.btnGroup = New ControlsLib.DJButton()
        Me.txtGroup = New ControlsLib.DJTextBox()
        Me.cboAccount = New ControlsLib.BMComboBox()
        Me.btnAccount = New ControlsLib.DJButton()
        Me.txtAccount = New ControlsLib.DJTextBox()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.btnClearAll = New ControlsLib.DJButton()
        Me.cd = New System.Windows.Forms.ColorDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'lblHome
        '
        Me.lblHome.AutoSize = True
        Me.lblHome.BackColor = System.Drawing.Color.Transparent
        Me.lblHome.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblHome.Location = New System.Drawing.Point(12, 33)
        Me.lblHome.Name = "lblHome"
        Me.lblHome.Size = New System.Drawing.Size(37, 13)
        Me.lblHome.TabIndex = 0
        Me.lblHome.Text = "Home"
        Me.ToolTip1.SetToolTip(Me.lblHome, "Click to change font color")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Dashboard"
        '
        'lblDivision
        '
        Me.lblDivision.AutoSize = True
        Me.lblDivision.BackColor = System.Drawing.Color.Transparent
        Me.lblDivision.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDivision.Location = New System.Drawing.Point(12, 59)
        Me.lblDivision.Name = "lblDivision"
        Me.lblDivision.Size = New System.Drawing.Size(48, 13)
        Me.lblDivision.TabIndex = 2
        Me.lblDivision.Text = "Division"
        Me.ToolTip1.SetToolTip(Me.lblDivision, "Click to change font color")
        '
        'lblClient
        '
        Me.lblClient.AutoSize = True
        Me.lblClient.BackColor = System.Drawing.Color.Transparent
        Me.lblClient.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblClient.Location = New System.Drawing.Point(12, 85)
        Me.lblClient.Name = "lblClient"
        Me.lblClient.Size = New System.Drawing.Size(37, 13)
        Me.lblClient.TabIndex = 3
        Me.lblClient.Text = "Client"
        Me.ToolTip1.SetToolTip(Me.lblClient, "Click to change font color")
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.BackColor = System.Drawing.Color.Transparent
        Me.lblGroup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblGroup.Location = New System.Drawing.Point(12, 111)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(40, 13)
        Me.lblGroup.TabIndex = 4
        Me.lblGroup.Text = "Group"
        Me.ToolTip1.SetToolTip(Me.lblGroup, "Click to change font color")
        '
        'lblAccount
        '
        Me.lblAccount.AutoSize = True
        Me.lblAccount.BackColor = System.Drawing.Color.Transparent
        Me.lblAccount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAccount.Location = New System.Drawing.Point(12, 137)
        Me.lblAccount.Name = "lblAccount"
        Me.lblAccount.Size = New System.Drawing.Size(49, 13)
        Me.lblAccount.TabIndex = 5
        Me.lblAccount.Text = "Account"
        Me.ToolTip1.SetToolTip(Me.lblAccount, "Click to change font color")
        '
        'txtHome
        '
        Me.txtHome.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHome.Location = New System.Drawing.Point(80, 30)
        Me.txtHome.Name = "txtHome"
        Me.txtHome.Size = New System.Drawing.Size(321, 20)
        Me.txtHome.TabIndex = 6
        '
        'btnHome
        '
        Me.btnHome.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHome.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHome.Location = New System.Drawing.Point(407, 30)
        Me.btnHome.Name = "btnHome"
        Me.btnHome.Size = New System.Drawing.Size(27, 20)
        Me.btnHome.TabIndex = 7
        Me.btnHome.Text = "..."
        Me.btnHome.UseVisualStyleBackColor = False
        '
        'cboHome
        '
        Me.cboHome.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboHome.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHome.FormattingEnabled = True
        Me.cboHome.Items.AddRange(New Object() {"None", "Tile", "Center", "Stretch", "Zoom"})
        Me.cboHome.Location = New System.Drawing.Point(452, 30)
        Me.cboHome.Name = "cboHome"
        Me.cboHome.Size = New System.Drawing.Size(94, 21)
        Me.cboHome.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(77, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Image File Path"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(449, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Image Layout"
        '
        'cboDivision
        '
        Me.cboDivision.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDivision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDivision.FormattingEnabled = True
        Me.cboDivision.Items.AddRange(New Object() {"None", "Tile", "Center", "Stretch", "Zoom"})
        Me.cboDivision.Location = New System.Drawing.Point(452, 56)
        Me.cboDivision.Name = "cboDivision"
        Me.cboDivision.Size = New System.Drawing.Size(94, 21)
        Me.cboDivision.TabIndex = 13
        '
        'btnDivision
        '
        Me.btnDivision.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDivision.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDivision.Location = New System.Drawing.Point(407, 56)
        Me.btnDivision.Name = "btnDivision"
        Me.btnDivision.Size = New System.Drawing.Size(27, 20)
        Me.btnDivision.TabIndex = 12
        Me.btnDivision.Text = "..."
        Me.btnDivision.UseVisualStyleBackColor = False
        '
        'txtDivision
        '
        Me.txtDivision.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDivision.Location = New System.Drawing.Point(80, 56)
        Me.txtDivision.Name = "txtDivision"
        Me.txtDivision.Size = New System.Drawing.Size(321, 20)
        Me.txtDivision.TabIndex = 11
        '
        'cboClient
        '
        Me.cboClient.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboClient.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboClient.FormattingEnabled = True
        Me.cboClient.Items.AddRange(New Object() {"None", "Tile", "Center", "Stretch", "Zoom"})
        Me.cboClient.Location = New System.Drawing.Point(452, 82)
        Me.cboClient.Name = "cboClient"
        Me.cboClient.Size = New System.Drawing.Size(94, 21)
        Me.cboClient.TabIndex = 16
        '
        'btnClient
        '
        Me.btnClient.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClient.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClient.Location = New System.Drawing.Point(407, 82)
        Me.btnClient.Name = "btnClient"
        Me.btnClient.Size = New System.Drawing.Size(27, 20)
        Me.btnClient.TabIndex = 15
        Me.btnClient.Text = "..."
        Me.btnClient.UseVisualStyleBackColor = False
        '
        'txtClient
        '
        Me.txtClient.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtClient.Location = New System.Drawing.Point(80, 82)
        Me.txtClient.Name = "txtClient"
        Me.txtClient.Size = New System.Drawing.Size(321, 20)
        Me.txtClient.TabIndex = 14
        '
        'cboGroup
        '
        Me.cboGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroup.FormattingEnabled = True
        Me.cboGroup.Items.AddRange(New Object() {"None", "Tile", "Center", "Stretch", "Zoom"})
        Me.cboGroup.Location = New System.Drawing.Point(452, 108)
        Me.cboGroup.Name = "cboGroup"
        Me.cboGroup.Size = New System.Drawing.Size(94, 21)
        Me.cboGroup.TabIndex = 19
        '
        'btnGroup
        '
        Me.btnGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGroup.Location = New System.Drawing.Point(407, 108)
        Me.btnGroup.Name = "btnGroup"
        Me.btnGroup.Size = New System.Drawing.Size(27, 20)
        Me.btnGroup.TabIndex = 18
        Me.btnGroup.Text = "..."
        Me.btnGroup.UseVisualStyleBackColor = False
        '
        'txtGroup
        '
        Me.txtGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGroup.Location = New System.Drawing.Point(80, 108)
        Me.txtGroup.Name = "txtGroup"
        Me.txtGroup.Size = New System.Drawing.Size(321, 20)
        Me.txtGroup.TabIndex = 17
        '
        'cboAccount
        '
        Me.cboAccount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAccount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAccount.FormattingEnabled = True
        Me.cboAccount.Items.AddRange(New Object() {"None", "Tile", "Center", "Stretch", "Zoom"})
        Me.cboAccount.Location = New System.Drawing.Point(452, 134)
        Me.cboAccount.Name = "cboAccount"
        Me.cboAccount.Size = New System.Drawing.Size(94, 21)
        Me.cboAccount.TabIndex = 22
        '
        'btnAccount
        '
        Me.btnAccount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAccount.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAccount.Location = New System.Drawing.Point(407, 134)
        Me.btnAccount.Name = "btnAccount"
        Me.btnAccount.Size = New System.Drawing.Size(27, 20)
        Me.btnAccount.TabIndex = 21
        Me.btnAccount.Text = "..."
        Me.btnAccount.UseVisualStyleBackColor = False
        '
        'txtAccount
        '
        Me.txtAccount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAccount.Location = New System.Drawing.Point(80, 134)
        Me.txtAccount.Name = "txtAccount"
        Me.txtAccount.Size = New System.Drawing.Size(321, 20)
        Me.txtAccount.TabIndex = 20
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(392, 174)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 24
        Me.btnSave.Text = " Save"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "RestartHS.png")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(472, 174)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 23
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ofd
        '
        Me.ofd.Filter = "Image files (.bmp, .gif, .jpg, .png)|*.bmp;*.gif;*.jpg;*.png"
        Me.ofd.Title = "Select a Background Image"
        '
        'btnClearAll
        '
        Me.btnClearAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClearAll.BackColor = System.Drawing.SystemColors.Control
        Me.btnClearAll.ImageIndex = 4
        Me.btnClearAll.ImageList = Me.ImageList1
        Me.btnClearAll.Location = New System.Drawing.Point(15, 174)
        Me.btnClearAll.Name = "btnClearAll"
        Me.btnClearAll.Size = New System.Drawing.Size(74, 27)
        Me.btnClearAll.TabIndex = 25
        Me.btnClearAll.Text = "Clear All"
        Me.btnClearAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClearAll.UseVisualStyleBackColor = False
        '
        'frmBackgroundPreferences
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(559, 213)
        Me.Controls.Add(Me.btnClearAll)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.cboAccount)
        Me.Controls.Add(Me.btnAccount)
        Me.Controls.Add(Me.txtAccount)
        Me.Controls.Add(Me.cboGroup)
        Me.Controls.Add(Me.btnGroup)
        Me.Controls.Add(Me.txtGroup)
        Me.Controls.Add(Me.cboClient)
        Me.Controls.Add(Me.btnClient)
        Me.Controls.Add(Me.txtClient)
        Me.Controls.Add(Me.cboDivision)
        Me.Controls.Add(Me.btnDivision)
        Me.Controls.Add(Me.txtDivision)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cboHome)
        Me.Controls.Add(Me.btnHome)
        Me.Controls.Add(Me.txtHome)
        Me.Controls.Add(Me.lblAccount)
        Me.Controls.Add(Me.lblGroup)
        Me.Controls.Add(Me.lblClient)
        Me.Controls.Add(Me.lblDivision)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblHome)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBackgroundPreferences"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dashboard Preferences"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblHome As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDivision As System.Windows.Forms.Label
    Friend WithEvents lblClient As System.Windows.Forms.Label
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents lblAccount As System.Windows.Forms.Label
    Friend WithEvents txtHome As ControlsLib.DJTextBox
    Friend WithEvents btnHome As ControlsLib.DJButton
    Friend WithEvents cboHome As ControlsLib.BMComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboDivision As ControlsLib.BMComboBox
    Friend WithEvents btnDivision As ControlsLib.DJButton
    Friend WithEvents txtDivision As ControlsLib.DJTextBox
    Friend WithEvents cboClient As ControlsLib.BMComboBox
    Friend WithEvents btnClient As ControlsLib.DJButton
    Friend WithEvents txtClient As ControlsLib.DJTextBox
    Friend WithEvents cboGroup As ControlsLib.BMComboBox
    Friend WithEvents btnGroup As ControlsLib.DJButton
    Friend WithEvents txtGroup As ControlsLib.DJTextBox
    Friend WithEvents cboAccount As ControlsLib.BMComboBox
    Friend WithEvents btnAccount As ControlsLib.DJButton
    Friend WithEvents txtAccount As ControlsLib.DJTextBox
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnClearAll As ControlsLib.DJButton
    Friend WithEvents cd As System.Windows.Forms.ColorDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
