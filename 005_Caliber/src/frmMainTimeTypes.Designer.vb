<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMainTimeTypes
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
        components = New ComponentModel.Container()
        btnSaveExit = New ControlsLib.DJButton()
        btnCancel = New ControlsLib.DJButton()
        txtName = New ControlsLib.DJTextBox()
        txtRate = New ControlsLib.DJNumericUpDown()
        txtDescription = New ControlsLib.DJTextBox()
        chkBillable = New DevExpress.XtraEditors.CheckEdit()
        Label1 = New Label()
        Label3 = New Label()
        Label4 = New Label()
        SuspendLayout()
        ' 
        ' btnSaveExit
        ' 
        btnSaveExit.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnSaveExit.BackColor = SystemColors.Control
        btnSaveExit.ImageIndex = 0
        btnSaveExit.Location = New Point(142, 147)
        btnSaveExit.Name = "btnSaveExit"
        btnSaveExit.Size = New Size(74, 27)
        btnSaveExit.TabIndex = 53
        btnSaveExit.Text = " Save"
        btnSaveExit.UseVisualStyleBackColor = False
        ' 
        ' btnCancel
        ' 
        btnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnCancel.BackColor = SystemColors.Control
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.ImageIndex = 1
        btnCancel.Location = New Point(222, 147)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New Size(74, 27)
        btnCancel.TabIndex = 54
        btnCancel.Text = " Cancel"
        btnCancel.UseVisualStyleBackColor = False
        ' 
        ' txtName
        ' 
        txtName.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtName.Location = New Point(12, 28)
        txtName.Name = "txtName"
        txtName.Size = New Size(284, 20)
        txtName.TabIndex = 55
        ' 
        ' txtRate
        ' 
        txtRate.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtRate.Location = New Point(12, 68)
        txtRate.Name = "txtRate"
        txtRate.Size = New Size(142, 20)
        txtRate.TabIndex = 55
        ' 
        ' txtDescription
        ' 
        txtDescription.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtDescription.Location = New Point(12, 108)
        txtDescription.Name = "txtDescription"
        txtDescription.Size = New Size(284, 20)
        txtDescription.TabIndex = 55
        ' 
        ' chkBillable
        ' 
        chkBillable.EditValue = True
        chkBillable.Location = New Point(170, 66)
        chkBillable.Margin = New Padding(2, 2, 2, 2)
        chkBillable.Name = "chkBillable"
        chkBillable.Properties.Caption = "Billable"
        chkBillable.Size = New Size(75, 20)
        chkBillable.TabIndex = 27
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.BackColor = Color.Transparent
        Label1.Location = New Point(9, 12)
        Label1.Name = "Label1"
        Label1.Size = New Size(62, 13)
        Label1.TabIndex = 57
        Label1.Text = "Name"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.BackColor = Color.Transparent
        Label3.Location = New Point(9, 52)
        Label3.Name = "Label3"
        Label3.Size = New Size(62, 13)
        Label3.TabIndex = 57
        Label3.Text = "Rate"
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.BackColor = Color.Transparent
        Label4.Location = New Point(9, 92)
        Label4.Name = "Label4"
        Label4.Size = New Size(62, 13)
        Label4.TabIndex = 57
        Label4.Text = "Description"
        ' 
        ' frmMainTimeTypes
        ' 
        AcceptButton = btnSaveExit
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        CancelButton = btnCancel
        ClientSize = New Size(308, 200)
        ControlBox = False
        Controls.Add(Label1)
        Controls.Add(Label3)
        Controls.Add(Label4)
        Controls.Add(txtName)
        Controls.Add(txtRate)
        Controls.Add(txtDescription)
        Controls.Add(chkBillable)
        Controls.Add(btnSaveExit)
        Controls.Add(btnCancel)
        Name = "frmMainTimeTypes"
        ShowIcon = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Time Type"
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents btnSaveExit As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents txtName As ControlsLib.DJTextBox
    Friend WithEvents txtRate As ControlsLib.DJNumericUpDown
    Friend WithEvents txtDescription As ControlsLib.DJTextBox
    Friend WithEvents chkBillable As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
End Class
