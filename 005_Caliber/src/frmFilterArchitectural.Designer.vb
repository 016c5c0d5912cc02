<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilterArchitectural
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFilterArchitectural))
        Me.cboArchitecturalProcess = New ControlsLib.BMComboBox()
        Me.lblDelProcess = New System.Windows.Forms.Label()
        Me.lblInspectors = New System.Windows.Forms.Label()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.chkOpen = New ControlsLib.TGCheckBox()
        Me.chkApproved = New ControlsLib.TGCheckBox()
        Me.clbStages = New ControlsLib.TGCheckedListBox()
        Me.chkRejected = New ControlsLib.TGCheckBox()
        CType(Me.cboArchitecturalProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboArchitecturalProcess.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOpen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOpen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkApproved, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkApproved.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRejected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRejected.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboArchitecturalProcess
        '
        Me.cboArchitecturalProcess.AutoCompleteCustomSource = CType(resources.GetObject("cboArchitecturalProcess.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
        Me.cboArchitecturalProcess.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboArchitecturalProcess.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboArchitecturalProcess.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboArchitecturalProcess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboArchitecturalProcess.DropDownWidth = 0
        Me.cboArchitecturalProcess.DroppedDown = False
        Me.cboArchitecturalProcess.FormattingEnabled = False
        Me.cboArchitecturalProcess.Location = New System.Drawing.Point(5, 117)
        Me.cboArchitecturalProcess.MaxDropDownItems = 7
        Me.cboArchitecturalProcess.Name = "cboArchitecturalProcess"
        Me.cboArchitecturalProcess.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboArchitecturalProcess.Size = New System.Drawing.Size(173, 20)
        Me.cboArchitecturalProcess.Sorted = False
        Me.cboArchitecturalProcess.TabIndex = 1
        '
        'lblDelProcess
        '
        Me.lblDelProcess.AutoSize = True
        Me.lblDelProcess.BackColor = System.Drawing.Color.Transparent
        Me.lblDelProcess.Location = New System.Drawing.Point(4, 101)
        Me.lblDelProcess.Name = "lblDelProcess"
        Me.lblDelProcess.Size = New System.Drawing.Size(110, 13)
        Me.lblDelProcess.TabIndex = 2
        Me.lblDelProcess.Text = "Architectural Process:"
        '
        'lblInspectors
        '
        Me.lblInspectors.AutoSize = True
        Me.lblInspectors.BackColor = System.Drawing.Color.Transparent
        Me.lblInspectors.Location = New System.Drawing.Point(4, 4)
        Me.lblInspectors.Name = "lblInspectors"
        Me.lblInspectors.Size = New System.Drawing.Size(77, 13)
        Me.lblInspectors.TabIndex = 4
        Me.lblInspectors.Text = "Primary Status:"
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblCategory.Location = New System.Drawing.Point(4, 150)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(100, 13)
        Me.lblCategory.TabIndex = 6
        Me.lblCategory.Text = "Architectural Stage:"
        '
        'chkOpen
        '
        Me.chkOpen.AutoCheck = False
        Me.chkOpen.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOpen.EditValue = True
        Me.chkOpen.Location = New System.Drawing.Point(23, 23)
        Me.chkOpen.Name = "chkOpen"
        Me.chkOpen.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOpen.Properties.Appearance.Options.UseBackColor = True
        Me.chkOpen.Properties.Caption = "Open Architectural"
        Me.chkOpen.Size = New System.Drawing.Size(114, 19)
        Me.chkOpen.TabIndex = 7
        Me.chkOpen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOpen.UseVisualStyleBackColor = False
        '
        'chkApproved
        '
        Me.chkApproved.AutoCheck = False
        Me.chkApproved.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkApproved.Location = New System.Drawing.Point(23, 46)
        Me.chkApproved.Name = "chkApproved"
        Me.chkApproved.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkApproved.Properties.Appearance.Options.UseBackColor = True
        Me.chkApproved.Properties.Caption = "Approved Architectural"
        Me.chkApproved.Size = New System.Drawing.Size(134, 19)
        Me.chkApproved.TabIndex = 8
        Me.chkApproved.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkApproved.UseVisualStyleBackColor = False
        '
        'clbStages
        '
        Me.clbStages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbStages.CheckOnClick = True
        Me.clbStages.FormattingEnabled = True
        Me.clbStages.Location = New System.Drawing.Point(5, 166)
        Me.clbStages.Name = "clbStages"
        Me.clbStages.Size = New System.Drawing.Size(173, 124)
        Me.clbStages.TabIndex = 9
        '
        'chkRejected
        '
        Me.chkRejected.AutoCheck = False
        Me.chkRejected.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRejected.Location = New System.Drawing.Point(23, 69)
        Me.chkRejected.Name = "chkRejected"
        Me.chkRejected.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRejected.Properties.Appearance.Options.UseBackColor = True
        Me.chkRejected.Properties.Caption = "Rejected Architectural"
        Me.chkRejected.Size = New System.Drawing.Size(131, 19)
        Me.chkRejected.TabIndex = 10
        Me.chkRejected.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRejected.UseVisualStyleBackColor = False
        '
        'frmFilterArchitectural
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.chkRejected)
        Me.Controls.Add(Me.clbStages)
        Me.Controls.Add(Me.chkApproved)
        Me.Controls.Add(Me.chkOpen)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.lblInspectors)
        Me.Controls.Add(Me.cboArchitecturalProcess)
        Me.Controls.Add(Me.lblDelProcess)
        Me.MinimumSize = New System.Drawing.Size(186, 312)
        Me.Name = "frmFilterArchitectural"
        Me.Size = New System.Drawing.Size(186, 312)
        CType(Me.cboArchitecturalProcess.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboArchitecturalProcess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOpen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOpen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkApproved.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkApproved, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRejected.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRejected, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents cboArchitecturalProcess As ControlsLib.BMComboBox
    Private WithEvents lblDelProcess As System.Windows.Forms.Label
    Private WithEvents lblInspectors As System.Windows.Forms.Label
    Private WithEvents lblCategory As System.Windows.Forms.Label
    Private WithEvents chkOpen As ControlsLib.TGCheckBox
    Private WithEvents chkApproved As ControlsLib.TGCheckBox
    Private WithEvents clbStages As ControlsLib.TGCheckedListBox
    Private WithEvents chkRejected As ControlsLib.TGCheckBox

End Class
