<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTopsImportSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTopsImportSettings))
        Me.btnContinue = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkPersFlex1 = New ControlsLib.TGCheckBox()
        Me.cbo1 = New ControlsLib.BMComboBox()
        Me.txt1 = New ControlsLib.DJTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt2 = New ControlsLib.DJTextBox()
        Me.cbo2 = New ControlsLib.BMComboBox()
        Me.chkPersFlex2 = New ControlsLib.TGCheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt3 = New ControlsLib.DJTextBox()
        Me.cbo3 = New ControlsLib.BMComboBox()
        Me.chkPersFlex3 = New ControlsLib.TGCheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt4 = New ControlsLib.DJTextBox()
        Me.cbo4 = New ControlsLib.BMComboBox()
        Me.chkPersFlex4 = New ControlsLib.TGCheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt5 = New ControlsLib.DJTextBox()
        Me.cbo5 = New ControlsLib.BMComboBox()
        Me.chkPersFlex5 = New ControlsLib.TGCheckBox()
        Me.chkACH = New ControlsLib.TGCheckBox()
        Me.chkWeb = New ControlsLib.TGCheckBox()
        Me.chkPrev = New ControlsLib.TGCheckBox()
        Me.SuspendLayout()
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnContinue.BackColor = System.Drawing.SystemColors.Control
        Me.btnContinue.ImageIndex = 3
        Me.btnContinue.ImageList = Me.ImageList1
        Me.btnContinue.Location = New System.Drawing.Point(428, 220)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(76, 27)
        Me.btnContinue.TabIndex = 17
        Me.btnContinue.Text = " Continue"
        Me.btnContinue.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnContinue.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(5, "DoubleRightArrowHS.png")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(510, 220)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 18
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkPersFlex1
        '
        Me.chkPersFlex1.AutoSize = True
        Me.chkPersFlex1.BackColor = System.Drawing.Color.Transparent
        Me.chkPersFlex1.Location = New System.Drawing.Point(12, 12)
        Me.chkPersFlex1.Name = "chkPersFlex1"
        Me.chkPersFlex1.Size = New System.Drawing.Size(128, 17)
        Me.chkPersFlex1.TabIndex = 19
        Me.chkPersFlex1.Text = "Import:  PersFlex1  -->"
        Me.chkPersFlex1.UseVisualStyleBackColor = False
        '
        'cbo1
        '
        Me.cbo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo1.DropDownWidth = 250
        Me.cbo1.Enabled = False
        Me.cbo1.FormattingEnabled = True
        Me.cbo1.Location = New System.Drawing.Point(146, 10)
        Me.cbo1.Name = "cbo1"
        Me.cbo1.Size = New System.Drawing.Size(154, 21)
        Me.cbo1.TabIndex = 24
        '
        'txt1
        '
        Me.txt1.Enabled = False
        Me.txt1.Location = New System.Drawing.Point(425, 10)
        Me.txt1.Name = "txt1"
        Me.txt1.Size = New System.Drawing.Size(154, 20)
        Me.txt1.TabIndex = 25
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(318, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 13)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Custom Field Name:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(318, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 13)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Custom Field Name:"
        '
        'txt2
        '
        Me.txt2.Enabled = False
        Me.txt2.Location = New System.Drawing.Point(425, 37)
        Me.txt2.Name = "txt2"
        Me.txt2.Size = New System.Drawing.Size(154, 20)
        Me.txt2.TabIndex = 29
        '
        'cbo2
        '
        Me.cbo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo2.DropDownWidth = 250
        Me.cbo2.Enabled = False
        Me.cbo2.FormattingEnabled = True
        Me.cbo2.Location = New System.Drawing.Point(146, 37)
        Me.cbo2.Name = "cbo2"
        Me.cbo2.Size = New System.Drawing.Size(154, 21)
        Me.cbo2.TabIndex = 28
        '
        'chkPersFlex2
        '
        Me.chkPersFlex2.AutoSize = True
        Me.chkPersFlex2.BackColor = System.Drawing.Color.Transparent
        Me.chkPersFlex2.Location = New System.Drawing.Point(12, 39)
        Me.chkPersFlex2.Name = "chkPersFlex2"
        Me.chkPersFlex2.Size = New System.Drawing.Size(128, 17)
        Me.chkPersFlex2.TabIndex = 27
        Me.chkPersFlex2.Text = "Import:  PersFlex2  -->"
        Me.chkPersFlex2.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(318, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(101, 13)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Custom Field Name:"
        '
        'txt3
        '
        Me.txt3.Enabled = False
        Me.txt3.Location = New System.Drawing.Point(425, 64)
        Me.txt3.Name = "txt3"
        Me.txt3.Size = New System.Drawing.Size(154, 20)
        Me.txt3.TabIndex = 33
        '
        'cbo3
        '
        Me.cbo3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo3.DropDownWidth = 250
        Me.cbo3.Enabled = False
        Me.cbo3.FormattingEnabled = True
        Me.cbo3.Location = New System.Drawing.Point(146, 64)
        Me.cbo3.Name = "cbo3"
        Me.cbo3.Size = New System.Drawing.Size(154, 21)
        Me.cbo3.TabIndex = 32
        '
        'chkPersFlex3
        '
        Me.chkPersFlex3.AutoSize = True
        Me.chkPersFlex3.BackColor = System.Drawing.Color.Transparent
        Me.chkPersFlex3.Location = New System.Drawing.Point(12, 66)
        Me.chkPersFlex3.Name = "chkPersFlex3"
        Me.chkPersFlex3.Size = New System.Drawing.Size(128, 17)
        Me.chkPersFlex3.TabIndex = 31
        Me.chkPersFlex3.Text = "Import:  PersFlex3  -->"
        Me.chkPersFlex3.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(318, 94)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 13)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "Custom Field Name:"
        '
        'txt4
        '
        Me.txt4.Enabled = False
        Me.txt4.Location = New System.Drawing.Point(425, 91)
        Me.txt4.Name = "txt4"
        Me.txt4.Size = New System.Drawing.Size(154, 20)
        Me.txt4.TabIndex = 37
        '
        'cbo4
        '
        Me.cbo4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo4.DropDownWidth = 250
        Me.cbo4.Enabled = False
        Me.cbo4.FormattingEnabled = True
        Me.cbo4.Location = New System.Drawing.Point(146, 91)
        Me.cbo4.Name = "cbo4"
        Me.cbo4.Size = New System.Drawing.Size(154, 21)
        Me.cbo4.TabIndex = 36
        '
        'chkPersFlex4
        '
        Me.chkPersFlex4.AutoSize = True
        Me.chkPersFlex4.BackColor = System.Drawing.Color.Transparent
        Me.chkPersFlex4.Location = New System.Drawing.Point(12, 93)
        Me.chkPersFlex4.Name = "chkPersFlex4"
        Me.chkPersFlex4.Size = New System.Drawing.Size(128, 17)
        Me.chkPersFlex4.TabIndex = 35
        Me.chkPersFlex4.Text = "Import:  PersFlex4  -->"
        Me.chkPersFlex4.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(318, 121)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 42
        Me.Label5.Text = "Custom Field Name:"
        '
        'txt5
        '
        Me.txt5.Enabled = False
        Me.txt5.Location = New System.Drawing.Point(425, 118)
        Me.txt5.Name = "txt5"
        Me.txt5.Size = New System.Drawing.Size(154, 20)
        Me.txt5.TabIndex = 41
        '
        'cbo5
        '
        Me.cbo5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo5.DropDownWidth = 250
        Me.cbo5.Enabled = False
        Me.cbo5.FormattingEnabled = True
        Me.cbo5.Location = New System.Drawing.Point(146, 118)
        Me.cbo5.Name = "cbo5"
        Me.cbo5.Size = New System.Drawing.Size(154, 21)
        Me.cbo5.TabIndex = 40
        '
        'chkPersFlex5
        '
        Me.chkPersFlex5.AutoSize = True
        Me.chkPersFlex5.BackColor = System.Drawing.Color.Transparent
        Me.chkPersFlex5.Location = New System.Drawing.Point(12, 120)
        Me.chkPersFlex5.Name = "chkPersFlex5"
        Me.chkPersFlex5.Size = New System.Drawing.Size(128, 17)
        Me.chkPersFlex5.TabIndex = 39
        Me.chkPersFlex5.Text = "Import:  PersFlex5  -->"
        Me.chkPersFlex5.UseVisualStyleBackColor = False
        '
        'chkACH
        '
        Me.chkACH.AutoSize = True
        Me.chkACH.BackColor = System.Drawing.Color.Transparent
        Me.chkACH.Location = New System.Drawing.Point(12, 164)
        Me.chkACH.Name = "chkACH"
        Me.chkACH.Size = New System.Drawing.Size(101, 17)
        Me.chkACH.TabIndex = 43
        Me.chkACH.Text = "Import ACH Info"
        Me.chkACH.UseVisualStyleBackColor = False
        '
        'chkWeb
        '
        Me.chkWeb.AutoSize = True
        Me.chkWeb.BackColor = System.Drawing.Color.Transparent
        Me.chkWeb.Location = New System.Drawing.Point(12, 187)
        Me.chkWeb.Name = "chkWeb"
        Me.chkWeb.Size = New System.Drawing.Size(115, 17)
        Me.chkWeb.TabIndex = 44
        Me.chkWeb.Text = "Import Web Logins"
        Me.chkWeb.UseVisualStyleBackColor = False
        '
        'chkPrev
        '
        Me.chkPrev.AutoSize = True
        Me.chkPrev.BackColor = System.Drawing.Color.Transparent
        Me.chkPrev.Location = New System.Drawing.Point(12, 210)
        Me.chkPrev.Name = "chkPrev"
        Me.chkPrev.Size = New System.Drawing.Size(201, 17)
        Me.chkPrev.TabIndex = 45
        Me.chkPrev.Text = "Import Previous Owners / Occupants"
        Me.chkPrev.UseVisualStyleBackColor = False
        '
        'frmTopsImportSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(591, 253)
        Me.Controls.Add(Me.chkPrev)
        Me.Controls.Add(Me.chkWeb)
        Me.Controls.Add(Me.chkACH)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txt5)
        Me.Controls.Add(Me.cbo5)
        Me.Controls.Add(Me.chkPersFlex5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txt4)
        Me.Controls.Add(Me.cbo4)
        Me.Controls.Add(Me.chkPersFlex4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt3)
        Me.Controls.Add(Me.cbo3)
        Me.Controls.Add(Me.chkPersFlex3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt2)
        Me.Controls.Add(Me.cbo2)
        Me.Controls.Add(Me.chkPersFlex2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt1)
        Me.Controls.Add(Me.cbo1)
        Me.Controls.Add(Me.chkPersFlex1)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.btnCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTopsImportSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnContinue As ControlsLib.DJButton
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents chkPersFlex1 As ControlsLib.TGCheckBox
    Friend WithEvents cbo1 As ControlsLib.BMComboBox
    Friend WithEvents txt1 As ControlsLib.DJTextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txt2 As ControlsLib.DJTextBox
    Friend WithEvents cbo2 As ControlsLib.BMComboBox
    Friend WithEvents chkPersFlex2 As ControlsLib.TGCheckBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txt3 As ControlsLib.DJTextBox
    Friend WithEvents cbo3 As ControlsLib.BMComboBox
    Friend WithEvents chkPersFlex3 As ControlsLib.TGCheckBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txt4 As ControlsLib.DJTextBox
    Friend WithEvents cbo4 As ControlsLib.BMComboBox
    Friend WithEvents chkPersFlex4 As ControlsLib.TGCheckBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txt5 As ControlsLib.DJTextBox
    Friend WithEvents cbo5 As ControlsLib.BMComboBox
    Friend WithEvents chkPersFlex5 As ControlsLib.TGCheckBox
    Friend WithEvents chkACH As ControlsLib.TGCheckBox
    Friend WithEvents chkWeb As ControlsLib.TGCheckBox
    Friend WithEvents chkPrev As ControlsLib.TGCheckBox
End Class
