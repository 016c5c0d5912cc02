<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectKBForPrint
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectKBForPrint))
        Me.rV = New ControlsLib.BMRadioButton()
        Me.rM = New ControlsLib.BMRadioButton()
        Me.rVM = New ControlsLib.BMRadioButton()
        Me.btnPrint = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkIncludeRA = New ControlsLib.TGCheckBox()
        Me.chkShowInactive = New ControlsLib.TGCheckBox()
        Me.SuspendLayout()
        '
        'rV
        '
        Me.rV.AutoSize = True
        Me.rV.BackColor = System.Drawing.Color.Transparent
        Me.rV.Location = New System.Drawing.Point(12, 12)
        Me.rV.Name = "rV"
        Me.rV.Size = New System.Drawing.Size(184, 17)
        Me.rV.TabIndex = 0
        Me.rV.Text = "Violation KnowledgeBase Only"
        Me.rV.UseVisualStyleBackColor = False
        '
        'rM
        '
        Me.rM.AutoSize = True
        Me.rM.BackColor = System.Drawing.Color.Transparent
        Me.rM.Location = New System.Drawing.Point(12, 35)
        Me.rM.Name = "rM"
        Me.rM.Size = New System.Drawing.Size(204, 17)
        Me.rM.TabIndex = 1
        Me.rM.Text = "Maintenance KnowledgeBase Only"
        Me.rM.UseVisualStyleBackColor = False
        '
        'rVM
        '
        Me.rVM.AutoSize = True
        Me.rVM.BackColor = System.Drawing.Color.Transparent
        Me.rVM.Checked = True
        Me.rVM.Location = New System.Drawing.Point(12, 58)
        Me.rVM.Name = "rVM"
        Me.rVM.Size = New System.Drawing.Size(50, 17)
        Me.rVM.TabIndex = 2
        Me.rVM.TabStop = True
        Me.rVM.Text = "Both"
        Me.rVM.UseVisualStyleBackColor = False
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.BackColor = System.Drawing.SystemColors.Control
        Me.btnPrint.ImageIndex = 6
        Me.btnPrint.ImageList = Me.ImageList1
        Me.btnPrint.Location = New System.Drawing.Point(91, 136)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(74, 27)
        Me.btnPrint.TabIndex = 32
        Me.btnPrint.Text = " Print"
        Me.btnPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrint.UseVisualStyleBackColor = False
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
        Me.ImageList1.Images.SetKeyName(6, "PrintHS.png")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(171, 136)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 31
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkIncludeRA
        '
        Me.chkIncludeRA.AutoSize = True
        Me.chkIncludeRA.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeRA.Location = New System.Drawing.Point(25, 86)
        Me.chkIncludeRA.Name = "chkIncludeRA"
        Me.chkIncludeRA.Size = New System.Drawing.Size(150, 17)
        Me.chkIncludeRA.TabIndex = 33
        Me.chkIncludeRA.Text = "Include Required Action"
        Me.chkIncludeRA.UseVisualStyleBackColor = False
        '
        'chkShowInactive
        '
        Me.chkShowInactive.AutoSize = True
        Me.chkShowInactive.BackColor = System.Drawing.Color.Transparent
        Me.chkShowInactive.Location = New System.Drawing.Point(25, 109)
        Me.chkShowInactive.Name = "chkShowInactive"
        Me.chkShowInactive.Size = New System.Drawing.Size(97, 17)
        Me.chkShowInactive.TabIndex = 34
        Me.chkShowInactive.Text = "Show Inactive"
        Me.chkShowInactive.UseVisualStyleBackColor = False
        '
        'frmSelectKBForPrint
        '
        Me.AcceptButton = Me.btnPrint
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(252, 170)
        Me.Controls.Add(Me.chkShowInactive)
        Me.Controls.Add(Me.chkIncludeRA)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.rVM)
        Me.Controls.Add(Me.rM)
        Me.Controls.Add(Me.rV)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectKBForPrint"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select the KnowledgeBase to Print"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents rV As ControlsLib.BMRadioButton
    Private WithEvents rM As ControlsLib.BMRadioButton
    Private WithEvents rVM As ControlsLib.BMRadioButton
    Private WithEvents btnPrint As ControlsLib.DJButton
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents chkIncludeRA As ControlsLib.TGCheckBox
    Friend WithEvents chkShowInactive As ControlsLib.TGCheckBox
End Class
