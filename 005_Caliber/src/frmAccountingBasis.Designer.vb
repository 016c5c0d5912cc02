<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAccountingBasis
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAccountingBasis))
        Me.pnlAR = New DevExpress.XtraEditors.PanelControl()
        Me.rARAccrual = New ControlsLib.BMRadioButton()
        Me.rARCash = New ControlsLib.BMRadioButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnlAP = New DevExpress.XtraEditors.PanelControl()
        Me.rAPAccrual = New ControlsLib.BMRadioButton()
        Me.rAPCash = New ControlsLib.BMRadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        CType(Me.pnlAR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAR.SuspendLayout()
        CType(Me.pnlAP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAP.SuspendLayout()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlAR
        '
        Me.pnlAR.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlAR.Appearance.ForeColor = System.Drawing.Color.Black
        Me.pnlAR.Appearance.Options.UseBackColor = True
        Me.pnlAR.Appearance.Options.UseForeColor = True
        Me.pnlAR.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlAR.Controls.Add(Me.rARAccrual)
        Me.pnlAR.Controls.Add(Me.rARCash)
        Me.pnlAR.Location = New System.Drawing.Point(151, 46)
        Me.pnlAR.Name = "pnlAR"
        Me.pnlAR.Size = New System.Drawing.Size(122, 22)
        Me.pnlAR.TabIndex = 48
        '
        'rARAccrual
        '
        Me.rARAccrual.AutoSize = True
        Me.rARAccrual.Checked = True
        Me.rARAccrual.Location = New System.Drawing.Point(55, 0)
        Me.rARAccrual.Name = "rARAccrual"
        Me.rARAccrual.Size = New System.Drawing.Size(60, 17)
        Me.rARAccrual.TabIndex = 1
        Me.rARAccrual.TabStop = True
        Me.rARAccrual.Text = "Accrual"
        Me.rARAccrual.UseVisualStyleBackColor = False
        '
        'rARCash
        '
        Me.rARCash.AutoSize = True
        Me.rARCash.Location = New System.Drawing.Point(0, 0)
        Me.rARCash.Name = "rARCash"
        Me.rARCash.Size = New System.Drawing.Size(49, 17)
        Me.rARCash.TabIndex = 0
        Me.rARCash.Text = "Cash"
        Me.rARCash.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(34, 47)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 13)
        Me.Label10.TabIndex = 47
        Me.Label10.Text = "Accounts Receivable:"
        '
        'pnlAP
        '
        Me.pnlAP.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlAP.Appearance.Options.UseBackColor = True
        Me.pnlAP.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlAP.Controls.Add(Me.rAPAccrual)
        Me.pnlAP.Controls.Add(Me.rAPCash)
        Me.pnlAP.Location = New System.Drawing.Point(151, 67)
        Me.pnlAP.Name = "pnlAP"
        Me.pnlAP.Size = New System.Drawing.Size(122, 22)
        Me.pnlAP.TabIndex = 46
        '
        'rAPAccrual
        '
        Me.rAPAccrual.AutoSize = True
        Me.rAPAccrual.Location = New System.Drawing.Point(55, 0)
        Me.rAPAccrual.Name = "rAPAccrual"
        Me.rAPAccrual.Size = New System.Drawing.Size(60, 17)
        Me.rAPAccrual.TabIndex = 1
        Me.rAPAccrual.Text = "Accrual"
        Me.rAPAccrual.UseVisualStyleBackColor = False
        '
        'rAPCash
        '
        Me.rAPCash.AutoSize = True
        Me.rAPCash.Checked = True
        Me.rAPCash.Location = New System.Drawing.Point(0, 0)
        Me.rAPCash.Name = "rAPCash"
        Me.rAPCash.Size = New System.Drawing.Size(49, 17)
        Me.rAPCash.TabIndex = 0
        Me.rAPCash.TabStop = True
        Me.rAPCash.Text = "Cash"
        Me.rAPCash.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(34, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 13)
        Me.Label5.TabIndex = 45
        Me.Label5.Text = "Accounts Payable:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(12, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(214, 13)
        Me.Label2.TabIndex = 44
        Me.Label2.Text = "Choose Accounting Basis for this Client:"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "RightArrow.bmp")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSave.Location = New System.Drawing.Point(238, 105)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(96, 27)
        Me.btnSave.TabIndex = 49
        Me.btnSave.Text = "Continue"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'frmAccountingBasis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(346, 144)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.pnlAR)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.pnlAP)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAccountingBasis"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Accounting Basis"
        CType(Me.pnlAR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAR.ResumeLayout(False)
        Me.pnlAR.PerformLayout()
        CType(Me.pnlAP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAP.ResumeLayout(False)
        Me.pnlAP.PerformLayout()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlAR As DevExpress.XtraEditors.PanelControl
    Friend WithEvents rARAccrual As ControlsLib.BMRadioButton
    Friend WithEvents rARCash As ControlsLib.BMRadioButton
    Friend WithEvents Label10 As Windows.Forms.Label
    Friend WithEvents pnlAP As DevExpress.XtraEditors.PanelControl
    Friend WithEvents rAPAccrual As ControlsLib.BMRadioButton
    Friend WithEvents rAPCash As ControlsLib.BMRadioButton
    Friend WithEvents Label5 As Windows.Forms.Label
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents ImageList1 As Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
End Class
