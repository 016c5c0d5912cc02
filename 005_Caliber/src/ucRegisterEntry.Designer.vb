<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRegisterEntry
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
      Me.txtType = New ControlsLib.DJTextBox()
      Me.txtDeposit = New ControlsLib.DJTextBox()
      Me.txtPayment = New ControlsLib.BMMultiLineTextBox()
      Me.txtMemo = New ControlsLib.DJTextBox()
      Me.pnlReconciled = New System.Windows.Forms.Panel()
      Me.txtBalance = New ControlsLib.DJTextBox()
      Me.txtNumber = New ControlsLib.DJTextBox()
      Me.dtpDate = New Caliber.ucDateTimePicker()
      Me.cboPayee = New Caliber.ucCombobox()
      Me.cboAccount = New Caliber.ucCombobox()
      Me.SuspendLayout()
      '
      'txtType
      '
      Me.txtType.AutoCompleteCustomSource.AddRange(New String() {"DEP", "Debit"})
      Me.txtType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
      Me.txtType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
      Me.txtType.BackColor = System.Drawing.Color.Beige
      Me.txtType.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
      Me.txtType.Location = New System.Drawing.Point(93, 24)
      Me.txtType.Name = "txtType"
      Me.txtType.ReadOnly = True
      Me.txtType.Size = New System.Drawing.Size(55, 13)
      Me.txtType.TabIndex = 2
      Me.txtType.TabStop = False
      '
      'txtDeposit
      '
      Me.txtDeposit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtDeposit.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
      Me.txtDeposit.Location = New System.Drawing.Point(622, 5)
      Me.txtDeposit.Name = "txtDeposit"
      Me.txtDeposit.Size = New System.Drawing.Size(85, 13)
      Me.txtDeposit.TabIndex = 5
      Me.txtDeposit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
      '
      'txtPayment
      '
      Me.txtPayment.AcceptsTab = False
      Me.txtPayment.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtPayment.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
      Me.txtPayment.Location = New System.Drawing.Point(512, 5)
      Me.txtPayment.MultiLine = True
      Me.txtPayment.Name = "txtPayment"
      Me.txtPayment.Size = New System.Drawing.Size(85, 13)
      Me.txtPayment.TabIndex = 4
      '
      'txtMemo
      '
      Me.txtMemo.BackColor = System.Drawing.Color.Beige
      Me.txtMemo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
      Me.txtMemo.Location = New System.Drawing.Point(331, 24)
      Me.txtMemo.Name = "txtMemo"
      Me.txtMemo.Size = New System.Drawing.Size(177, 13)
      Me.txtMemo.TabIndex = 7
      '
      'pnlReconciled
      '
      Me.pnlReconciled.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.pnlReconciled.Location = New System.Drawing.Point(600, 2)
      Me.pnlReconciled.Name = "pnlReconciled"
      Me.pnlReconciled.Size = New System.Drawing.Size(19, 36)
      Me.pnlReconciled.TabIndex = 8
      '
      'txtBalance
      '
      Me.txtBalance.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtBalance.BackColor = System.Drawing.Color.White
      Me.txtBalance.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
      Me.txtBalance.Location = New System.Drawing.Point(711, 5)
      Me.txtBalance.Name = "txtBalance"
      Me.txtBalance.ReadOnly = True
      Me.txtBalance.Size = New System.Drawing.Size(85, 13)
      Me.txtBalance.TabIndex = 9
      Me.txtBalance.TabStop = False
      Me.txtBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
      '
      'txtNumber
      '
      Me.txtNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
      Me.txtNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
      Me.txtNumber.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
      Me.txtNumber.Location = New System.Drawing.Point(93, 5)
      Me.txtNumber.Name = "txtNumber"
      Me.txtNumber.Size = New System.Drawing.Size(55, 13)
      Me.txtNumber.TabIndex = 2
      '
      'dtpDate
      '
      Me.dtpDate.BackColor = System.Drawing.Color.White
      Me.dtpDate.Location = New System.Drawing.Point(2, 2)
      Me.dtpDate.Name = "dtpDate"
      Me.dtpDate.Size = New System.Drawing.Size(87, 18)
      Me.dtpDate.TabIndex = 1
      '
      'cboPayee
      '
      Me.cboPayee.BackColor = System.Drawing.Color.White
      Me.cboPayee.ButtonIsDown = False
      Me.cboPayee.curPopUp = Nothing
      Me.cboPayee.Location = New System.Drawing.Point(152, 2)
      Me.cboPayee.Name = "cboPayee"
      Me.cboPayee.SelectedItem = Nothing
      Me.cboPayee.Size = New System.Drawing.Size(356, 18)
      Me.cboPayee.TabIndex = 3
      '
      'cboAccount
      '
      Me.cboAccount.BackColor = System.Drawing.Color.Beige
      Me.cboAccount.ButtonIsDown = False
      Me.cboAccount.curPopUp = Nothing
      Me.cboAccount.Location = New System.Drawing.Point(152, 19)
      Me.cboAccount.Name = "cboAccount"
      Me.cboAccount.SelectedItem = Nothing
      Me.cboAccount.Size = New System.Drawing.Size(150, 18)
      Me.cboAccount.TabIndex = 6
      '
      'ucRegisterEntry
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.BackColor = System.Drawing.Color.White
      Me.Controls.Add(Me.txtNumber)
      Me.Controls.Add(Me.txtBalance)
      Me.Controls.Add(Me.pnlReconciled)
      Me.Controls.Add(Me.dtpDate)
      Me.Controls.Add(Me.txtMemo)
      Me.Controls.Add(Me.txtPayment)
      Me.Controls.Add(Me.txtDeposit)
      Me.Controls.Add(Me.txtType)
      Me.Controls.Add(Me.cboPayee)
      Me.Controls.Add(Me.cboAccount)
      Me.Name = "ucRegisterEntry"
      Me.Size = New System.Drawing.Size(800, 40)
      Me.ResumeLayout(False)
      Me.PerformLayout()

    End Sub
    Friend WithEvents cboAccount As Caliber.ucCombobox
    Friend WithEvents cboPayee As Caliber.ucCombobox
    Friend WithEvents txtType As ControlsLib.DJTextBox
    Friend WithEvents txtDeposit As ControlsLib.DJTextBox
    Friend WithEvents txtPayment As ControlsLib.BMMultiLineTextBox
    Friend WithEvents txtMemo As ControlsLib.DJTextBox
    Friend WithEvents dtpDate As Caliber.ucDateTimePicker
    Friend WithEvents pnlReconciled As System.Windows.Forms.Panel
    Friend WithEvents txtBalance As ControlsLib.DJTextBox
    Friend WithEvents txtNumber As ControlsLib.DJTextBox

End Class
