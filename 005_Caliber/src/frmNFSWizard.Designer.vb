Imports Integrations
Imports CaliberData
Imports Common_Objects

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNFSWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNFSWizard))
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.Label2 = New DevExpress.XtraEditors.LabelControl()
        Me.dpPostingDateReversal = New DevExpress.XtraEditors.DateEdit()
        Me.chkFee = New DevExpress.XtraEditors.CheckEdit()
        Me.Label3 = New DevExpress.XtraEditors.LabelControl()
        Me.pnlFee = New DevExpress.XtraEditors.PanelControl()
        Me.cboCostCenters = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label10 = New DevExpress.XtraEditors.LabelControl()
        Me.cboPostingCodes = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label9 = New DevExpress.XtraEditors.LabelControl()
        Me.dpPostingDateFee = New DevExpress.XtraEditors.DateEdit()
        Me.Label4 = New DevExpress.XtraEditors.LabelControl()
        Me.txtNSFFee = New DevExpress.XtraEditors.TextEdit()
        Me.chkLetter = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlLetter = New DevExpress.XtraEditors.PanelControl()
        Me.chkIncludeStatement = New DevExpress.XtraEditors.CheckEdit()
        Me.chkEmail = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMail = New DevExpress.XtraEditors.CheckEdit()
        Me.Label6 = New DevExpress.XtraEditors.LabelControl()
        Me.cboTemplates = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label5 = New DevExpress.XtraEditors.LabelControl()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnProcess = New DevExpress.XtraEditors.SimpleButton()
        Me.Label8 = New DevExpress.XtraEditors.LabelControl()
        Me.lblOrigPostingDate = New DevExpress.XtraEditors.LabelControl()
        Me.lblOrigAmount = New DevExpress.XtraEditors.LabelControl()
        Me.Label11 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtReason = New DevExpress.XtraEditors.MemoEdit()
        Me.btnViewCheck = New DevExpress.XtraEditors.SimpleButton()
        Me.btnViewReturnDocs = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.dpPostingDateReversal.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpPostingDateReversal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFee.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlFee, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFee.SuspendLayout()
        CType(Me.cboCostCenters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPostingCodes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpPostingDateFee.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpPostingDateFee.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNSFFee.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLetter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlLetter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLetter.SuspendLayout()
        CType(Me.chkIncludeStatement.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTemplates.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReason.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Appearance.Options.UseBackColor = True
        Me.Label1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(439, 26)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "This wizard enables you to record a returned item (deposit), such as a check retu" & _
    "rned for non-sufficient funds (NSF), and take other actions in one single step."
        '
        'Label2
        '
        Me.Label2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Appearance.Options.UseBackColor = True
        Me.Label2.Location = New System.Drawing.Point(12, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Posting Date (for reversal):"
        '
        'dpPostingDateReversal
        '
        Me.dpPostingDateReversal.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dpPostingDateReversal.Location = New System.Drawing.Point(150, 51)
        Me.dpPostingDateReversal.Name = "dpPostingDateReversal"
        Me.dpPostingDateReversal.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.dpPostingDateReversal.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpPostingDateReversal.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpPostingDateReversal.Properties.NullText = " "
        Me.dpPostingDateReversal.Size = New System.Drawing.Size(99, 20)
        Me.dpPostingDateReversal.TabIndex = 2
        '
        'chkFee
        '
        Me.chkFee.Location = New System.Drawing.Point(15, 84)
        Me.chkFee.Name = "chkFee"
        Me.chkFee.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkFee.Properties.Appearance.Options.UseBackColor = True
        Me.chkFee.Properties.Appearance.Options.UseTextOptions = True
        Me.chkFee.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkFee.Properties.AutoWidth = True
        Me.chkFee.Properties.Caption = "Charge a fee"
        Me.chkFee.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkFee.Size = New System.Drawing.Size(85, 19)
        Me.chkFee.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Amount:"
        '
        'pnlFee
        '
        Me.pnlFee.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlFee.Appearance.Options.UseBackColor = True
        Me.pnlFee.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlFee.Controls.Add(Me.cboCostCenters)
        Me.pnlFee.Controls.Add(Me.Label10)
        Me.pnlFee.Controls.Add(Me.cboPostingCodes)
        Me.pnlFee.Controls.Add(Me.Label9)
        Me.pnlFee.Controls.Add(Me.dpPostingDateFee)
        Me.pnlFee.Controls.Add(Me.Label4)
        Me.pnlFee.Controls.Add(Me.txtNSFFee)
        Me.pnlFee.Controls.Add(Me.Label3)
        Me.pnlFee.Enabled = False
        Me.pnlFee.Location = New System.Drawing.Point(27, 102)
        Me.pnlFee.Name = "pnlFee"
        Me.pnlFee.Size = New System.Drawing.Size(424, 83)
        Me.pnlFee.TabIndex = 5
        '
        'cboCostCenters
        '
        Me.cboCostCenters.Location = New System.Drawing.Point(86, 56)
        Me.cboCostCenters.Name = "cboCostCenters"
        Me.cboCostCenters.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCostCenters.Size = New System.Drawing.Size(240, 20)
        Me.cboCostCenters.TabIndex = 13
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(3, 59)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 13)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "Cost Center:"
        '
        'cboPostingCodes
        '
        Me.cboPostingCodes.Location = New System.Drawing.Point(86, 29)
        Me.cboPostingCodes.Name = "cboPostingCodes"
        Me.cboPostingCodes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPostingCodes.Size = New System.Drawing.Size(240, 20)
        Me.cboPostingCodes.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(3, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(67, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Posting Code:"
        '
        'dpPostingDateFee
        '
        Me.dpPostingDateFee.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dpPostingDateFee.Location = New System.Drawing.Point(227, 3)
        Me.dpPostingDateFee.Name = "dpPostingDateFee"
        Me.dpPostingDateFee.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.dpPostingDateFee.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpPostingDateFee.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpPostingDateFee.Properties.NullText = " "
        Me.dpPostingDateFee.Size = New System.Drawing.Size(99, 20)
        Me.dpPostingDateFee.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(145, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Posting Date:"
        '
        'txtNSFFee
        '
        Me.txtNSFFee.Location = New System.Drawing.Point(60, 3)
        Me.txtNSFFee.Name = "txtNSFFee"
        Me.txtNSFFee.Size = New System.Drawing.Size(67, 20)
        Me.txtNSFFee.TabIndex = 5
        '
        'chkLetter
        '
        Me.chkLetter.Location = New System.Drawing.Point(15, 200)
        Me.chkLetter.Name = "chkLetter"
        Me.chkLetter.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkLetter.Properties.Appearance.Options.UseBackColor = True
        Me.chkLetter.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLetter.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLetter.Properties.AutoWidth = True
        Me.chkLetter.Properties.Caption = "Send a letter"
        Me.chkLetter.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLetter.Size = New System.Drawing.Size(84, 19)
        Me.chkLetter.TabIndex = 6
        '
        'pnlLetter
        '
        Me.pnlLetter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLetter.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlLetter.Appearance.Options.UseBackColor = True
        Me.pnlLetter.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlLetter.Controls.Add(Me.chkIncludeStatement)
        Me.pnlLetter.Controls.Add(Me.chkEmail)
        Me.pnlLetter.Controls.Add(Me.chkMail)
        Me.pnlLetter.Controls.Add(Me.Label6)
        Me.pnlLetter.Controls.Add(Me.cboTemplates)
        Me.pnlLetter.Controls.Add(Me.Label5)
        Me.pnlLetter.Enabled = False
        Me.pnlLetter.Location = New System.Drawing.Point(27, 216)
        Me.pnlLetter.Name = "pnlLetter"
        Me.pnlLetter.Size = New System.Drawing.Size(424, 55)
        Me.pnlLetter.TabIndex = 8
        '
        'chkIncludeStatement
        '
        Me.chkIncludeStatement.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIncludeStatement.Location = New System.Drawing.Point(307, 6)
        Me.chkIncludeStatement.Name = "chkIncludeStatement"
        Me.chkIncludeStatement.Properties.AutoWidth = True
        Me.chkIncludeStatement.Properties.Caption = "Include statement"
        Me.chkIncludeStatement.Size = New System.Drawing.Size(109, 19)
        Me.chkIncludeStatement.TabIndex = 13
        '
        'chkEmail
        '
        Me.chkEmail.Location = New System.Drawing.Point(106, 33)
        Me.chkEmail.Name = "chkEmail"
        Me.chkEmail.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEmail.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEmail.Properties.AutoWidth = True
        Me.chkEmail.Properties.Caption = "Email"
        Me.chkEmail.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEmail.Size = New System.Drawing.Size(46, 19)
        Me.chkEmail.TabIndex = 12
        '
        'chkMail
        '
        Me.chkMail.Location = New System.Drawing.Point(60, 33)
        Me.chkMail.Name = "chkMail"
        Me.chkMail.Properties.Appearance.Options.UseTextOptions = True
        Me.chkMail.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMail.Properties.AutoWidth = True
        Me.chkMail.Properties.Caption = "Mail"
        Me.chkMail.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMail.Size = New System.Drawing.Size(40, 19)
        Me.chkMail.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Delivery:"
        '
        'cboTemplates
        '
        Me.cboTemplates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTemplates.Location = New System.Drawing.Point(60, 6)
        Me.cboTemplates.Name = "cboTemplates"
        Me.cboTemplates.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTemplates.Size = New System.Drawing.Size(241, 20)
        Me.cboTemplates.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(3, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Template:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ImageOptions.Image = My.Resources.Resources.delete
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.Location = New System.Drawing.Point(383, 373)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(68, 24)
        Me.btnCancel.TabIndex = 23
        Me.btnCancel.Text = "Cancel"
        '
        'btnProcess
        '
        Me.btnProcess.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProcess.ImageOptions.Image = My.Resources.Resources.GoToNextHS
        Me.btnProcess.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnProcess.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnProcess.Location = New System.Drawing.Point(309, 373)
        Me.btnProcess.Name = "btnProcess"
        Me.btnProcess.Size = New System.Drawing.Size(68, 24)
        Me.btnProcess.TabIndex = 22
        Me.btnProcess.Text = "Process"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Appearance.Options.UseBackColor = True
        Me.Label8.Location = New System.Drawing.Point(288, 54)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 13)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Original Posting Date:"
        '
        'lblOrigPostingDate
        '
        Me.lblOrigPostingDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOrigPostingDate.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblOrigPostingDate.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblOrigPostingDate.Appearance.Options.UseBackColor = True
        Me.lblOrigPostingDate.Appearance.Options.UseFont = True
        Me.lblOrigPostingDate.Location = New System.Drawing.Point(398, 54)
        Me.lblOrigPostingDate.Name = "lblOrigPostingDate"
        Me.lblOrigPostingDate.Size = New System.Drawing.Size(34, 13)
        Me.lblOrigPostingDate.TabIndex = 25
        Me.lblOrigPostingDate.Text = "Label9"
        '
        'lblOrigAmount
        '
        Me.lblOrigAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOrigAmount.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblOrigAmount.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblOrigAmount.Appearance.Options.UseBackColor = True
        Me.lblOrigAmount.Appearance.Options.UseFont = True
        Me.lblOrigAmount.Location = New System.Drawing.Point(398, 71)
        Me.lblOrigAmount.Name = "lblOrigAmount"
        Me.lblOrigAmount.Size = New System.Drawing.Size(40, 13)
        Me.lblOrigAmount.TabIndex = 27
        Me.lblOrigAmount.Text = "Label10"
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Appearance.Options.UseBackColor = True
        Me.Label11.Location = New System.Drawing.Point(312, 71)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Original Amount:"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(15, 279)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(40, 13)
        Me.LabelControl1.TabIndex = 28
        Me.LabelControl1.Text = "Reason:"
        '
        'txtReason
        '
        Me.txtReason.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReason.Location = New System.Drawing.Point(15, 294)
        Me.txtReason.Name = "txtReason"
        Me.txtReason.Size = New System.Drawing.Size(436, 67)
        Me.txtReason.TabIndex = 29
        '
        'btnViewCheck
        '
        Me.btnViewCheck.Location = New System.Drawing.Point(15, 373)
        Me.btnViewCheck.Name = "btnViewCheck"
        Me.btnViewCheck.Size = New System.Drawing.Size(75, 23)
        Me.btnViewCheck.TabIndex = 30
        Me.btnViewCheck.Text = "View Check"
        '
        'btnViewReturnDocs
        '
        Me.btnViewReturnDocs.Location = New System.Drawing.Point(97, 373)
        Me.btnViewReturnDocs.Name = "btnViewReturnDocs"
        Me.btnViewReturnDocs.Size = New System.Drawing.Size(75, 23)
        Me.btnViewReturnDocs.TabIndex = 31
        Me.btnViewReturnDocs.Text = "View Docs"
        '
        'frmNFSWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(463, 404)
        Me.Controls.Add(Me.btnViewReturnDocs)
        Me.Controls.Add(Me.btnViewCheck)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.lblOrigAmount)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblOrigPostingDate)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnProcess)
        Me.Controls.Add(Me.pnlLetter)
        Me.Controls.Add(Me.chkLetter)
        Me.Controls.Add(Me.pnlFee)
        Me.Controls.Add(Me.chkFee)
        Me.Controls.Add(Me.dpPostingDateReversal)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtReason)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(471, 400)
        Me.Name = "frmNFSWizard"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Returned Item Wizard"
        CType(Me.dpPostingDateReversal.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpPostingDateReversal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFee.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlFee, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFee.ResumeLayout(False)
        Me.pnlFee.PerformLayout()
        CType(Me.cboCostCenters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPostingCodes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpPostingDateFee.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpPostingDateFee.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNSFFee.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLetter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlLetter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLetter.ResumeLayout(False)
        Me.pnlLetter.PerformLayout()
        CType(Me.chkIncludeStatement.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTemplates.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReason.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dpPostingDateReversal As DevExpress.XtraEditors.DateEdit
    Friend WithEvents chkFee As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlFee As DevExpress.XtraEditors.PanelControl
    Friend WithEvents dpPostingDateFee As DevExpress.XtraEditors.DateEdit
    Friend WithEvents Label4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtNSFFee As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkLetter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlLetter As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkEmail As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMail As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboTemplates As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnProcess As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblOrigPostingDate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblOrigAmount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboPostingCodes As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboCostCenters As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkIncludeStatement As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtReason As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents btnViewCheck As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnViewReturnDocs As DevExpress.XtraEditors.SimpleButton
End Class
