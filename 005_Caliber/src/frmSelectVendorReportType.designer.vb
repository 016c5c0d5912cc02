<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectVendorReportType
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectVendorReportType))
        Me.r0 = New ControlsLib.BMRadioButton()
        Me.r1 = New ControlsLib.BMRadioButton()
        Me.btnSelect = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.r2 = New ControlsLib.BMRadioButton()
        Me.r3 = New ControlsLib.BMRadioButton()
        Me.r4 = New ControlsLib.BMRadioButton()
        Me.SuspendLayout()
        '
        'r0
        '
        Me.r0.AutoSize = True
        Me.r0.BackColor = System.Drawing.Color.Transparent
        Me.r0.Checked = True
        Me.r0.Location = New System.Drawing.Point(12, 12)
        Me.r0.Name = "r0"
        Me.r0.Size = New System.Drawing.Size(116, 17)
        Me.r0.TabIndex = 0
        Me.r0.TabStop = True
        Me.r0.Text = "Alphabetical Listing"
        Me.r0.UseVisualStyleBackColor = False
        '
        'r1
        '
        Me.r1.AutoSize = True
        Me.r1.BackColor = System.Drawing.Color.Transparent
        Me.r1.Location = New System.Drawing.Point(12, 35)
        Me.r1.Name = "r1"
        Me.r1.Size = New System.Drawing.Size(138, 17)
        Me.r1.TabIndex = 1
        Me.r1.Text = "By Vendor Activity Type"
        Me.r1.UseVisualStyleBackColor = False
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelect.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelect.ImageIndex = 3
        Me.btnSelect.ImageList = Me.ImageList1
        Me.btnSelect.Location = New System.Drawing.Point(128, 130)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(74, 27)
        Me.btnSelect.TabIndex = 10
        Me.btnSelect.Text = " Select"
        Me.btnSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(208, 130)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'r2
        '
        Me.r2.AutoSize = True
        Me.r2.BackColor = System.Drawing.Color.Transparent
        Me.r2.Location = New System.Drawing.Point(12, 58)
        Me.r2.Name = "r2"
        Me.r2.Size = New System.Drawing.Size(81, 17)
        Me.r2.TabIndex = 12
        Me.r2.Text = "By Location"
        Me.r2.UseVisualStyleBackColor = False
        '
        'r3
        '
        Me.r3.AutoSize = True
        Me.r3.BackColor = System.Drawing.Color.Transparent
        Me.r3.Location = New System.Drawing.Point(12, 81)
        Me.r3.Name = "r3"
        Me.r3.Size = New System.Drawing.Size(70, 17)
        Me.r3.TabIndex = 13
        Me.r3.Text = "1099 Info"
        Me.r3.UseVisualStyleBackColor = False
        '
        'r4
        '
        Me.r4.AutoSize = True
        Me.r4.BackColor = System.Drawing.Color.Transparent
        Me.r4.Location = New System.Drawing.Point(12, 104)
        Me.r4.Name = "r4"
        Me.r4.Size = New System.Drawing.Size(178, 17)
        Me.r4.TabIndex = 14
        Me.r4.Text = "Vendor Payment/Invoice Report"
        Me.r4.UseVisualStyleBackColor = False
        '
        'frmSelectVendorReportType
        '
        Me.AcceptButton = Me.btnSelect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(286, 161)
        Me.Controls.Add(Me.r4)
        Me.Controls.Add(Me.r3)
        Me.Controls.Add(Me.r2)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.r1)
        Me.Controls.Add(Me.r0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectVendorReportType"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Vendor Report Type"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents r0 As ControlsLib.BMRadioButton
    Friend WithEvents r1 As ControlsLib.BMRadioButton
    Friend WithEvents btnSelect As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents r2 As ControlsLib.BMRadioButton
    Friend WithEvents r3 As ControlsLib.BMRadioButton
    Friend WithEvents r4 As ControlsLib.BMRadioButton
End Class
