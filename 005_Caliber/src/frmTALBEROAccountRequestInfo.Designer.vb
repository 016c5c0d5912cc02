<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTALBEROAccountRequestInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTALBEROAccountRequestInfo))
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.txtAccountPurpose = New DevExpress.XtraEditors.TextEdit()
        Me.RadioGroup1 = New DevExpress.XtraEditors.RadioGroup()
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl()
        Me.txtBankStatementLine1 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl20 = New DevExpress.XtraEditors.LabelControl()
        Me.txtBankStatementLine2 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl21 = New DevExpress.XtraEditors.LabelControl()
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl22 = New DevExpress.XtraEditors.LabelControl()
        Me.TextEdit3 = New DevExpress.XtraEditors.TextEdit()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnProcess = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        CType(Me.txtAccountPurpose.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankStatementLine1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankStatementLine2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl18
        '
        Me.LabelControl18.Location = New System.Drawing.Point(12, 40)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(85, 13)
        Me.LabelControl18.TabIndex = 39
        Me.LabelControl18.Text = "Account Purpose:"
        '
        'txtAccountPurpose
        '
        Me.txtAccountPurpose.Location = New System.Drawing.Point(12, 57)
        Me.txtAccountPurpose.Name = "txtAccountPurpose"
        Me.txtAccountPurpose.Size = New System.Drawing.Size(232, 20)
        Me.txtAccountPurpose.TabIndex = 38
        '
        'RadioGroup1
        '
        Me.RadioGroup1.EditValue = "d"
        Me.RadioGroup1.Location = New System.Drawing.Point(12, 10)
        Me.RadioGroup1.Name = "RadioGroup1"
        Me.RadioGroup1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RadioGroup1.Properties.Appearance.Options.UseBackColor = True
        Me.RadioGroup1.Properties.Columns = 3
        Me.RadioGroup1.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Checking Account"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Money Market Account"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "CD")})
        Me.RadioGroup1.Size = New System.Drawing.Size(484, 28)
        Me.RadioGroup1.TabIndex = 40
        '
        'LabelControl19
        '
        Me.LabelControl19.Location = New System.Drawing.Point(12, 78)
        Me.LabelControl19.Name = "LabelControl19"
        Me.LabelControl19.Size = New System.Drawing.Size(111, 13)
        Me.LabelControl19.TabIndex = 42
        Me.LabelControl19.Text = "Bank Statement Line 1:"
        '
        'txtBankStatementLine1
        '
        Me.txtBankStatementLine1.Location = New System.Drawing.Point(12, 95)
        Me.txtBankStatementLine1.Name = "txtBankStatementLine1"
        Me.txtBankStatementLine1.Size = New System.Drawing.Size(755, 20)
        Me.txtBankStatementLine1.TabIndex = 41
        '
        'LabelControl20
        '
        Me.LabelControl20.Location = New System.Drawing.Point(12, 117)
        Me.LabelControl20.Name = "LabelControl20"
        Me.LabelControl20.Size = New System.Drawing.Size(111, 13)
        Me.LabelControl20.TabIndex = 44
        Me.LabelControl20.Text = "Bank Statement Line 2:"
        '
        'txtBankStatementLine2
        '
        Me.txtBankStatementLine2.Location = New System.Drawing.Point(12, 134)
        Me.txtBankStatementLine2.Name = "txtBankStatementLine2"
        Me.txtBankStatementLine2.Size = New System.Drawing.Size(755, 20)
        Me.txtBankStatementLine2.TabIndex = 43
        '
        'LabelControl21
        '
        Me.LabelControl21.Location = New System.Drawing.Point(12, 157)
        Me.LabelControl21.Name = "LabelControl21"
        Me.LabelControl21.Size = New System.Drawing.Size(124, 13)
        Me.LabelControl21.TabIndex = 46
        Me.LabelControl21.Text = "Online Capture Nickname:"
        '
        'TextEdit1
        '
        Me.TextEdit1.Location = New System.Drawing.Point(12, 174)
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Size = New System.Drawing.Size(755, 20)
        Me.TextEdit1.TabIndex = 45
        '
        'LabelControl22
        '
        Me.LabelControl22.Location = New System.Drawing.Point(12, 195)
        Me.LabelControl22.Name = "LabelControl22"
        Me.LabelControl22.Size = New System.Drawing.Size(128, 13)
        Me.LabelControl22.TabIndex = 48
        Me.LabelControl22.Text = "Remote Deposit Nickname:"
        '
        'TextEdit3
        '
        Me.TextEdit3.Location = New System.Drawing.Point(12, 212)
        Me.TextEdit3.Name = "TextEdit3"
        Me.TextEdit3.Size = New System.Drawing.Size(755, 20)
        Me.TextEdit3.TabIndex = 47
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(1, "RightArrow.bmp")
        '
        'btnProcess
        '
        Me.btnProcess.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProcess.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcess.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProcess.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcess.ImageKey = ""
        Me.btnProcess.ImageOptions.ImageIndex = 1
        Me.btnProcess.ImageOptions.ImageList = Me.ImageList1
        Me.btnProcess.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnProcess.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnProcess.Location = New System.Drawing.Point(282, 323)
        Me.btnProcess.Name = "btnProcess"
        Me.btnProcess.Size = New System.Drawing.Size(135, 27)
        Me.btnProcess.TabIndex = 49
        Me.btnProcess.Text = "Process Selections"
        Me.btnProcess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcess.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcess.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnProcess.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 0
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(423, 323)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 50
        Me.btnCancel.Text = "Close"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'frmTALBEROAccountRequestInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(779, 672)
        Me.Controls.Add(Me.btnProcess)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.LabelControl22)
        Me.Controls.Add(Me.TextEdit3)
        Me.Controls.Add(Me.LabelControl21)
        Me.Controls.Add(Me.TextEdit1)
        Me.Controls.Add(Me.LabelControl20)
        Me.Controls.Add(Me.txtBankStatementLine2)
        Me.Controls.Add(Me.LabelControl19)
        Me.Controls.Add(Me.txtBankStatementLine1)
        Me.Controls.Add(Me.RadioGroup1)
        Me.Controls.Add(Me.LabelControl18)
        Me.Controls.Add(Me.txtAccountPurpose)
        Me.Name = "frmTALBEROAccountRequestInfo"
        Me.Text = "frmTALBERONewAccountRequest"
        CType(Me.txtAccountPurpose.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankStatementLine1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankStatementLine2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnProcess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelControl18 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtAccountPurpose As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RadioGroup1 As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LabelControl19 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtBankStatementLine1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl20 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtBankStatementLine2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl21 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl22 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TextEdit3 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnProcess As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
End Class
