<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNonStandardACHConfig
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNonStandardACHConfig))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.tpRecord1 = New DevExpress.XtraTab.XtraTabPage()
        Me.chkRC = New DevExpress.XtraEditors.CheckEdit()
        Me.chkION = New DevExpress.XtraEditors.CheckEdit()
        Me.chkIDN = New DevExpress.XtraEditors.CheckEdit()
        Me.chkFM = New DevExpress.XtraEditors.CheckEdit()
        Me.chkIO = New DevExpress.XtraEditors.CheckEdit()
        Me.chkID = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.lblOutput = New DevExpress.XtraEditors.LabelControl()
        Me.cmbFileModifier = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtRefCode = New DevExpress.XtraEditors.TextEdit()
        Me.txtImmedOriginName = New DevExpress.XtraEditors.TextEdit()
        Me.txtImmedDestName = New DevExpress.XtraEditors.TextEdit()
        Me.txtImmedOrigin = New DevExpress.XtraEditors.TextEdit()
        Me.txtImmedDest = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.tpRecord1.SuspendLayout()
        CType(Me.chkRC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkION.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIDN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFileModifier.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRefCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtImmedOriginName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtImmedDestName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtImmedOrigin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtImmedDest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(35, 25)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(114, 13)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Immediate Destination: "
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.XtraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.tpRecord1
        Me.XtraTabControl1.Size = New System.Drawing.Size(653, 384)
        Me.XtraTabControl1.TabIndex = 1
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpRecord1})
        '
        'tpRecord1
        '
        Me.tpRecord1.Controls.Add(Me.chkRC)
        Me.tpRecord1.Controls.Add(Me.chkION)
        Me.tpRecord1.Controls.Add(Me.chkIDN)
        Me.tpRecord1.Controls.Add(Me.chkFM)
        Me.tpRecord1.Controls.Add(Me.chkIO)
        Me.tpRecord1.Controls.Add(Me.chkID)
        Me.tpRecord1.Controls.Add(Me.LabelControl7)
        Me.tpRecord1.Controls.Add(Me.lblOutput)
        Me.tpRecord1.Controls.Add(Me.cmbFileModifier)
        Me.tpRecord1.Controls.Add(Me.txtRefCode)
        Me.tpRecord1.Controls.Add(Me.txtImmedOriginName)
        Me.tpRecord1.Controls.Add(Me.txtImmedDestName)
        Me.tpRecord1.Controls.Add(Me.txtImmedOrigin)
        Me.tpRecord1.Controls.Add(Me.txtImmedDest)
        Me.tpRecord1.Controls.Add(Me.LabelControl6)
        Me.tpRecord1.Controls.Add(Me.LabelControl5)
        Me.tpRecord1.Controls.Add(Me.LabelControl4)
        Me.tpRecord1.Controls.Add(Me.LabelControl3)
        Me.tpRecord1.Controls.Add(Me.LabelControl2)
        Me.tpRecord1.Controls.Add(Me.LabelControl1)
        Me.tpRecord1.Name = "tpRecord1"
        Me.tpRecord1.Size = New System.Drawing.Size(647, 356)
        Me.tpRecord1.Text = "Record 1"
        '
        'chkRC
        '
        Me.chkRC.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkRC.Location = New System.Drawing.Point(558, 202)
        Me.chkRC.Name = "chkRC"
        Me.chkRC.Properties.Caption = "Override"
        Me.chkRC.Size = New System.Drawing.Size(75, 19)
        Me.chkRC.TabIndex = 19
        '
        'chkION
        '
        Me.chkION.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkION.Location = New System.Drawing.Point(558, 166)
        Me.chkION.Name = "chkION"
        Me.chkION.Properties.Caption = "Override"
        Me.chkION.Size = New System.Drawing.Size(75, 19)
        Me.chkION.TabIndex = 18
        '
        'chkIDN
        '
        Me.chkIDN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIDN.Location = New System.Drawing.Point(558, 130)
        Me.chkIDN.Name = "chkIDN"
        Me.chkIDN.Properties.Caption = "Override"
        Me.chkIDN.Size = New System.Drawing.Size(75, 19)
        Me.chkIDN.TabIndex = 17
        '
        'chkFM
        '
        Me.chkFM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkFM.Location = New System.Drawing.Point(558, 94)
        Me.chkFM.Name = "chkFM"
        Me.chkFM.Properties.Caption = "Override"
        Me.chkFM.Size = New System.Drawing.Size(75, 19)
        Me.chkFM.TabIndex = 16
        '
        'chkIO
        '
        Me.chkIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIO.Location = New System.Drawing.Point(558, 58)
        Me.chkIO.Name = "chkIO"
        Me.chkIO.Properties.Caption = "Override"
        Me.chkIO.Size = New System.Drawing.Size(75, 19)
        Me.chkIO.TabIndex = 15
        '
        'chkID
        '
        Me.chkID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkID.Location = New System.Drawing.Point(558, 22)
        Me.chkID.Name = "chkID"
        Me.chkID.Properties.Caption = "Override"
        Me.chkID.Size = New System.Drawing.Size(75, 19)
        Me.chkID.TabIndex = 14
        '
        'LabelControl7
        '
        Me.LabelControl7.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl7.Location = New System.Drawing.Point(33, 256)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(38, 13)
        Me.LabelControl7.TabIndex = 13
        Me.LabelControl7.Text = "Output:"
        '
        'lblOutput
        '
        Me.lblOutput.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblOutput.Location = New System.Drawing.Point(33, 275)
        Me.lblOutput.Name = "lblOutput"
        Me.lblOutput.Size = New System.Drawing.Size(564, 13)
        Me.lblOutput.TabIndex = 12
        Me.lblOutput.Text = "IOIOIOIOIOIOIOIOIOIOIOIOIOIOIOIOIOIOIOIOIOIOIOIOIO" &
    "IOIOIOIOIOIOIOIOIOIOIOIOIOIOIOIOIOIOIOIOIOIO"
        '
        'cmbFileModifier
        '
        Me.cmbFileModifier.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFileModifier.Enabled = False
        Me.cmbFileModifier.Location = New System.Drawing.Point(154, 94)
        Me.cmbFileModifier.Name = "cmbFileModifier"
        Me.cmbFileModifier.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbFileModifier.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbFileModifier.Size = New System.Drawing.Size(398, 20)
        Me.cmbFileModifier.TabIndex = 11
        '
        'txtRefCode
        '
        Me.txtRefCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRefCode.Enabled = False
        Me.txtRefCode.Location = New System.Drawing.Point(154, 202)
        Me.txtRefCode.Name = "txtRefCode"
        Me.txtRefCode.Size = New System.Drawing.Size(398, 20)
        Me.txtRefCode.TabIndex = 10
        '
        'txtImmedOriginName
        '
        Me.txtImmedOriginName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtImmedOriginName.Enabled = False
        Me.txtImmedOriginName.Location = New System.Drawing.Point(154, 166)
        Me.txtImmedOriginName.Name = "txtImmedOriginName"
        Me.txtImmedOriginName.Size = New System.Drawing.Size(398, 20)
        Me.txtImmedOriginName.TabIndex = 9
        '
        'txtImmedDestName
        '
        Me.txtImmedDestName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtImmedDestName.Enabled = False
        Me.txtImmedDestName.Location = New System.Drawing.Point(154, 130)
        Me.txtImmedDestName.Name = "txtImmedDestName"
        Me.txtImmedDestName.Size = New System.Drawing.Size(398, 20)
        Me.txtImmedDestName.TabIndex = 8
        '
        'txtImmedOrigin
        '
        Me.txtImmedOrigin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtImmedOrigin.Enabled = False
        Me.txtImmedOrigin.Location = New System.Drawing.Point(154, 58)
        Me.txtImmedOrigin.Name = "txtImmedOrigin"
        Me.txtImmedOrigin.Size = New System.Drawing.Size(398, 20)
        Me.txtImmedOrigin.TabIndex = 7
        '
        'txtImmedDest
        '
        Me.txtImmedDest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtImmedDest.Enabled = False
        Me.txtImmedDest.Location = New System.Drawing.Point(154, 22)
        Me.txtImmedDest.Name = "txtImmedDest"
        Me.txtImmedDest.Size = New System.Drawing.Size(398, 20)
        Me.txtImmedDest.TabIndex = 6
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(67, 205)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(82, 13)
        Me.LabelControl6.TabIndex = 5
        Me.LabelControl6.Text = "Reference Code:"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(33, 169)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(115, 13)
        Me.LabelControl5.TabIndex = 4
        Me.LabelControl5.Text = "Immediate Origin Name:"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(7, 133)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(141, 13)
        Me.LabelControl4.TabIndex = 3
        Me.LabelControl4.Text = "Immediate Destination Name:"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(87, 97)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(61, 13)
        Me.LabelControl3.TabIndex = 2
        Me.LabelControl3.Text = "File Modifier:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(63, 62)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(85, 13)
        Me.LabelControl2.TabIndex = 1
        Me.LabelControl2.Text = "Immediate Origin:"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ImageOptions.ImageUri.Uri = "Save;Size16x16"
        Me.btnSave.Location = New System.Drawing.Point(478, 396)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 26)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "Save"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ImageOptions.ImageUri.Uri = "Cancel;Size16x16"
        Me.btnCancel.Location = New System.Drawing.Point(559, 396)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 26)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'frmNonStandardACHConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(646, 434)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNonStandardACHConfig"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Non-Standard ACH Configuration"
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.tpRecord1.ResumeLayout(False)
        Me.tpRecord1.PerformLayout()
        CType(Me.chkRC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkION.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIDN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFileModifier.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRefCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtImmedOriginName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtImmedDestName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtImmedOrigin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtImmedDest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpRecord1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbFileModifier As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtRefCode As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtImmedOriginName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtImmedDestName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtImmedOrigin As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtImmedDest As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblOutput As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkRC As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkION As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkIDN As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkFM As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkIO As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkID As DevExpress.XtraEditors.CheckEdit
End Class
