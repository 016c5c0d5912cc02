<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectAccountNotesReportOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectAccountNotesReportOptions))
        Me.pnlTypes = New System.Windows.Forms.Panel()
        Me.chkClosed = New ControlsLib.TGCheckBox()
        Me.chkArchitectural = New ControlsLib.TGCheckBox()
        Me.chkDelinquency = New ControlsLib.TGCheckBox()
        Me.chkMaintenance = New ControlsLib.TGCheckBox()
        Me.chkViolation = New ControlsLib.TGCheckBox()
        Me.chkUnitAccount = New ControlsLib.TGCheckBox()
        Me.chkUnit = New ControlsLib.TGCheckBox()
        Me.lblTypes = New System.Windows.Forms.Label()
        Me.lblPermissions = New System.Windows.Forms.Label()
        Me.pnlPermissions = New System.Windows.Forms.Panel()
        Me.rdoInternal = New ControlsLib.BMRadioButton()
        Me.rdoPublic = New ControlsLib.BMRadioButton()
        Me.rdoPublicBoard = New ControlsLib.BMRadioButton()
        Me.rdoAll = New ControlsLib.BMRadioButton()
        Me.chkWrap = New ControlsLib.TGCheckBox()
        Me.chkAltColor = New ControlsLib.TGCheckBox()
        Me.cboDate = New ControlsLib.BMComboBox()
        Me.dpDate = New ControlsLib.BMDatePicker()
        Me.pnlColumns = New System.Windows.Forms.Panel()
        Me.btnColDown = New ControlsLib.DJButton()
        Me.btnColUp = New ControlsLib.DJButton()
        Me.clbColumns = New ControlsLib.TGCheckedListBox()
        Me.lblColumns = New System.Windows.Forms.Label()
        Me.btnNext = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.bwRunReport = New System.ComponentModel.BackgroundWorker()
        Me.pnlTypes.SuspendLayout()
        Me.pnlPermissions.SuspendLayout()
        Me.pnlColumns.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTypes
        '
        Me.pnlTypes.BackColor = System.Drawing.Color.Transparent
        Me.pnlTypes.Controls.Add(Me.chkClosed)
        Me.pnlTypes.Controls.Add(Me.chkArchitectural)
        Me.pnlTypes.Controls.Add(Me.chkDelinquency)
        Me.pnlTypes.Controls.Add(Me.chkMaintenance)
        Me.pnlTypes.Controls.Add(Me.chkViolation)
        Me.pnlTypes.Controls.Add(Me.chkUnitAccount)
        Me.pnlTypes.Controls.Add(Me.chkUnit)
        Me.pnlTypes.Location = New System.Drawing.Point(12, 25)
        Me.pnlTypes.Name = "pnlTypes"
        Me.pnlTypes.Size = New System.Drawing.Size(200, 165)
        Me.pnlTypes.TabIndex = 0
        '
        'chkClosed
        '
        Me.chkClosed.AutoSize = True
        Me.chkClosed.Location = New System.Drawing.Point(13, 141)
        Me.chkClosed.Name = "chkClosed"
        Me.chkClosed.Size = New System.Drawing.Size(183, 17)
        Me.chkClosed.TabIndex = 6
        Me.chkClosed.Text = "Include Notes for Closed Items"
        Me.chkClosed.UseVisualStyleBackColor = False
        '
        'chkArchitectural
        '
        Me.chkArchitectural.AutoSize = True
        Me.chkArchitectural.Location = New System.Drawing.Point(13, 118)
        Me.chkArchitectural.Name = "chkArchitectural"
        Me.chkArchitectural.Size = New System.Drawing.Size(124, 17)
        Me.chkArchitectural.TabIndex = 5
        Me.chkArchitectural.Text = "Architectural Notes"
        Me.chkArchitectural.UseVisualStyleBackColor = False
        '
        'chkDelinquency
        '
        Me.chkDelinquency.AutoSize = True
        Me.chkDelinquency.Location = New System.Drawing.Point(13, 95)
        Me.chkDelinquency.Name = "chkDelinquency"
        Me.chkDelinquency.Size = New System.Drawing.Size(123, 17)
        Me.chkDelinquency.TabIndex = 4
        Me.chkDelinquency.Text = "Delinquency Notes"
        Me.chkDelinquency.UseVisualStyleBackColor = False
        '
        'chkMaintenance
        '
        Me.chkMaintenance.AutoSize = True
        Me.chkMaintenance.Location = New System.Drawing.Point(13, 72)
        Me.chkMaintenance.Name = "chkMaintenance"
        Me.chkMaintenance.Size = New System.Drawing.Size(126, 17)
        Me.chkMaintenance.TabIndex = 3
        Me.chkMaintenance.Text = "Maintenance Notes"
        Me.chkMaintenance.UseVisualStyleBackColor = False
        '
        'chkViolation
        '
        Me.chkViolation.AutoSize = True
        Me.chkViolation.Location = New System.Drawing.Point(13, 49)
        Me.chkViolation.Name = "chkViolation"
        Me.chkViolation.Size = New System.Drawing.Size(106, 17)
        Me.chkViolation.TabIndex = 2
        Me.chkViolation.Text = "Violation Notes"
        Me.chkViolation.UseVisualStyleBackColor = False
        '
        'chkUnitAccount
        '
        Me.chkUnitAccount.AutoSize = True
        Me.chkUnitAccount.Location = New System.Drawing.Point(13, 26)
        Me.chkUnitAccount.Name = "chkUnitAccount"
        Me.chkUnitAccount.Size = New System.Drawing.Size(126, 17)
        Me.chkUnitAccount.TabIndex = 1
        Me.chkUnitAccount.Text = "Unit Account Notes"
        Me.chkUnitAccount.UseVisualStyleBackColor = False
        '
        'chkUnit
        '
        Me.chkUnit.AutoSize = True
        Me.chkUnit.Location = New System.Drawing.Point(13, 3)
        Me.chkUnit.Name = "chkUnit"
        Me.chkUnit.Size = New System.Drawing.Size(81, 17)
        Me.chkUnit.TabIndex = 0
        Me.chkUnit.Text = "Unit Notes"
        Me.chkUnit.UseVisualStyleBackColor = False
        '
        'lblTypes
        '
        Me.lblTypes.AutoSize = True
        Me.lblTypes.BackColor = System.Drawing.Color.Transparent
        Me.lblTypes.Location = New System.Drawing.Point(12, 9)
        Me.lblTypes.Name = "lblTypes"
        Me.lblTypes.Size = New System.Drawing.Size(80, 13)
        Me.lblTypes.TabIndex = 1
        Me.lblTypes.Text = "Type of Notes:"
        '
        'lblPermissions
        '
        Me.lblPermissions.AutoSize = True
        Me.lblPermissions.BackColor = System.Drawing.Color.Transparent
        Me.lblPermissions.Location = New System.Drawing.Point(12, 193)
        Me.lblPermissions.Name = "lblPermissions"
        Me.lblPermissions.Size = New System.Drawing.Size(70, 13)
        Me.lblPermissions.TabIndex = 2
        Me.lblPermissions.Text = "Permissions:"
        '
        'pnlPermissions
        '
        Me.pnlPermissions.BackColor = System.Drawing.Color.Transparent
        Me.pnlPermissions.Controls.Add(Me.rdoInternal)
        Me.pnlPermissions.Controls.Add(Me.rdoPublic)
        Me.pnlPermissions.Controls.Add(Me.rdoPublicBoard)
        Me.pnlPermissions.Controls.Add(Me.rdoAll)
        Me.pnlPermissions.Location = New System.Drawing.Point(12, 209)
        Me.pnlPermissions.Name = "pnlPermissions"
        Me.pnlPermissions.Size = New System.Drawing.Size(297, 98)
        Me.pnlPermissions.TabIndex = 3
        '
        'rdoInternal
        '
        Me.rdoInternal.AutoSize = True
        Me.rdoInternal.Location = New System.Drawing.Point(13, 72)
        Me.rdoInternal.Name = "rdoInternal"
        Me.rdoInternal.Size = New System.Drawing.Size(125, 17)
        Me.rdoInternal.TabIndex = 3
        Me.rdoInternal.TabStop = True
        Me.rdoInternal.Text = "Internal Notes Only"
        Me.rdoInternal.UseVisualStyleBackColor = False
        '
        'rdoPublic
        '
        Me.rdoPublic.AutoSize = True
        Me.rdoPublic.Location = New System.Drawing.Point(13, 49)
        Me.rdoPublic.Name = "rdoPublic"
        Me.rdoPublic.Size = New System.Drawing.Size(116, 17)
        Me.rdoPublic.TabIndex = 2
        Me.rdoPublic.TabStop = True
        Me.rdoPublic.Text = "Public Notes Only"
        Me.rdoPublic.UseVisualStyleBackColor = False
        '
        'rdoPublicBoard
        '
        Me.rdoPublicBoard.AutoSize = True
        Me.rdoPublicBoard.Location = New System.Drawing.Point(13, 26)
        Me.rdoPublicBoard.Name = "rdoPublicBoard"
        Me.rdoPublicBoard.Size = New System.Drawing.Size(280, 17)
        Me.rdoPublicBoard.TabIndex = 1
        Me.rdoPublicBoard.TabStop = True
        Me.rdoPublicBoard.Text = "Public Notes + Ones Marked 'Board Members OK'"
        Me.rdoPublicBoard.UseVisualStyleBackColor = False
        '
        'rdoAll
        '
        Me.rdoAll.AutoSize = True
        Me.rdoAll.Location = New System.Drawing.Point(13, 3)
        Me.rdoAll.Name = "rdoAll"
        Me.rdoAll.Size = New System.Drawing.Size(71, 17)
        Me.rdoAll.TabIndex = 0
        Me.rdoAll.TabStop = True
        Me.rdoAll.Text = "All Notes"
        Me.rdoAll.UseVisualStyleBackColor = False
        '
        'chkWrap
        '
        Me.chkWrap.AutoSize = True
        Me.chkWrap.BackColor = System.Drawing.Color.Transparent
        Me.chkWrap.Location = New System.Drawing.Point(25, 313)
        Me.chkWrap.Name = "chkWrap"
        Me.chkWrap.Size = New System.Drawing.Size(129, 17)
        Me.chkWrap.TabIndex = 4
        Me.chkWrap.Text = "Wrap 'Note' column"
        Me.chkWrap.UseVisualStyleBackColor = False
        '
        'chkAltColor
        '
        Me.chkAltColor.AutoSize = True
        Me.chkAltColor.BackColor = System.Drawing.Color.Transparent
        Me.chkAltColor.Location = New System.Drawing.Point(25, 336)
        Me.chkAltColor.Name = "chkAltColor"
        Me.chkAltColor.Size = New System.Drawing.Size(157, 17)
        Me.chkAltColor.TabIndex = 5
        Me.chkAltColor.Text = "Use alternating row color"
        Me.chkAltColor.UseVisualStyleBackColor = False
        '
        'cboDate
        '
        Me.cboDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDate.FormattingEnabled = True
        Me.cboDate.Items.AddRange(New Object() {"All Notes", "Last 30 Days", "Since [specified date]"})
        Me.cboDate.Location = New System.Drawing.Point(25, 360)
        Me.cboDate.Name = "cboDate"
        Me.cboDate.Size = New System.Drawing.Size(121, 21)
        Me.cboDate.TabIndex = 6
        '
        'dpDate
        '
        Me.dpDate.CustomFormat = "MM/dd/yyyy"
        Me.dpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dpDate.Location = New System.Drawing.Point(152, 361)
        Me.dpDate.Name = "dpDate"
        Me.dpDate.Size = New System.Drawing.Size(87, 20)
        Me.dpDate.TabIndex = 7
        Me.dpDate.Visible = False
        '
        'pnlColumns
        '
        Me.pnlColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlColumns.BackColor = System.Drawing.Color.Transparent
        Me.pnlColumns.Controls.Add(Me.btnColDown)
        Me.pnlColumns.Controls.Add(Me.btnColUp)
        Me.pnlColumns.Controls.Add(Me.clbColumns)
        Me.pnlColumns.Location = New System.Drawing.Point(315, 25)
        Me.pnlColumns.Name = "pnlColumns"
        Me.pnlColumns.Size = New System.Drawing.Size(215, 329)
        Me.pnlColumns.TabIndex = 8
        '
        'btnColDown
        '
        Me.btnColDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnColDown.FlatAppearance.BorderSize = 0
        Me.btnColDown.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnColDown.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnColDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnColDown.Image = CType(resources.GetObject("btnColDown.Image"), System.Drawing.Image)
        Me.btnColDown.Location = New System.Drawing.Point(184, 27)
        Me.btnColDown.Name = "btnColDown"
        Me.btnColDown.Size = New System.Drawing.Size(28, 25)
        Me.btnColDown.TabIndex = 2
        Me.btnColDown.UseVisualStyleBackColor = False
        '
        'btnColUp
        '
        Me.btnColUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnColUp.FlatAppearance.BorderSize = 0
        Me.btnColUp.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnColUp.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnColUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnColUp.Image = CType(resources.GetObject("btnColUp.Image"), System.Drawing.Image)
        Me.btnColUp.Location = New System.Drawing.Point(184, 3)
        Me.btnColUp.Name = "btnColUp"
        Me.btnColUp.Size = New System.Drawing.Size(28, 25)
        Me.btnColUp.TabIndex = 1
        Me.btnColUp.UseVisualStyleBackColor = False
        '
        'clbColumns
        '
        Me.clbColumns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.clbColumns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clbColumns.FormattingEnabled = True
        Me.clbColumns.Items.AddRange(New Object() {"Type", "Item", "Note", "Note Date", "Author", "Category"})
        Me.clbColumns.Location = New System.Drawing.Point(3, 3)
        Me.clbColumns.Name = "clbColumns"
        Me.clbColumns.Size = New System.Drawing.Size(178, 304)
        Me.clbColumns.TabIndex = 0
        '
        'lblColumns
        '
        Me.lblColumns.AutoSize = True
        Me.lblColumns.BackColor = System.Drawing.Color.Transparent
        Me.lblColumns.Location = New System.Drawing.Point(315, 9)
        Me.lblColumns.Name = "lblColumns"
        Me.lblColumns.Size = New System.Drawing.Size(55, 13)
        Me.lblColumns.TabIndex = 9
        Me.lblColumns.Text = "Columns:"
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Image = CType(resources.GetObject("btnNext.Image"), System.Drawing.Image)
        Me.btnNext.Location = New System.Drawing.Point(375, 360)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 27)
        Me.btnNext.TabIndex = 10
        Me.btnNext.Text = "Next"
        Me.btnNext.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.Location = New System.Drawing.Point(456, 360)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 27)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'bwRunReport
        '
        '
        'frmSelectAccountNotesReportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(542, 395)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.lblColumns)
        Me.Controls.Add(Me.pnlColumns)
        Me.Controls.Add(Me.dpDate)
        Me.Controls.Add(Me.cboDate)
        Me.Controls.Add(Me.chkAltColor)
        Me.Controls.Add(Me.chkWrap)
        Me.Controls.Add(Me.pnlPermissions)
        Me.Controls.Add(Me.lblPermissions)
        Me.Controls.Add(Me.lblTypes)
        Me.Controls.Add(Me.pnlTypes)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectAccountNotesReportOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Account Note Report Options"
        Me.pnlTypes.ResumeLayout(False)
        Me.pnlTypes.PerformLayout()
        Me.pnlPermissions.ResumeLayout(False)
        Me.pnlPermissions.PerformLayout()
        Me.pnlColumns.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlTypes As Panel
    Friend WithEvents chkUnitAccount As ControlsLib.TGCheckBox
    Friend WithEvents chkUnit As ControlsLib.TGCheckBox
    Friend WithEvents lblTypes As Label
    Friend WithEvents lblPermissions As Label
    Friend WithEvents pnlPermissions As Panel
    Friend WithEvents rdoInternal As ControlsLib.BMRadioButton
    Friend WithEvents rdoPublic As ControlsLib.BMRadioButton
    Friend WithEvents rdoPublicBoard As ControlsLib.BMRadioButton
    Friend WithEvents rdoAll As ControlsLib.BMRadioButton
    Friend WithEvents chkWrap As ControlsLib.TGCheckBox
    Friend WithEvents chkAltColor As ControlsLib.TGCheckBox
    Friend WithEvents cboDate As ControlsLib.BMComboBox
    Friend WithEvents dpDate As ControlsLib.BMDatePicker
    Friend WithEvents pnlColumns As Panel
    Friend WithEvents lblColumns As Label
    Friend WithEvents btnNext As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents clbColumns As ControlsLib.TGCheckedListBox
    Friend WithEvents btnColDown As ControlsLib.DJButton
    Friend WithEvents btnColUp As ControlsLib.DJButton
    Friend WithEvents chkClosed As ControlsLib.TGCheckBox
    Friend WithEvents chkArchitectural As ControlsLib.TGCheckBox
    Friend WithEvents chkDelinquency As ControlsLib.TGCheckBox
    Friend WithEvents chkMaintenance As ControlsLib.TGCheckBox
    Friend WithEvents chkViolation As ControlsLib.TGCheckBox
    Friend WithEvents bwRunReport As System.ComponentModel.BackgroundWorker
End Class
