Imports ControlsLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectClientContactEmails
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectClientContactEmails))
        Label1 = New Label
        clstCCGroups = New TGCheckedListBox
        btnSelect = New DJButton
        btnCancel = New DJButton
        Label2 = New Label
        txtEmailAddresses = New BMMultiLineTextBox
        Label3 = New Label
        SuspendLayout()
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.BackColor = Color.Transparent
        Label1.Location = New Point(6, 6)
        Label1.Name = "Label1"
        Label1.Size = New Size(124, 13)
        Label1.TabIndex = 0
        Label1.Text = "Client Contact Groups:"
        ' 
        ' clstCCGroups
        ' 
        clstCCGroups.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        clstCCGroups.CheckOnClick = True
        clstCCGroups.FormattingEnabled = True
        clstCCGroups.Location = New Point(9, 22)
        clstCCGroups.Name = "clstCCGroups"
        clstCCGroups.Size = New Size(171, 89)
        clstCCGroups.TabIndex = 1
        ' 
        ' btnSelect
        ' 
        btnSelect.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnSelect.BackColor = SystemColors.Control
        btnSelect.Image = My.Resources.Resources.accept
        btnSelect.Location = New Point(246, 229)
        btnSelect.Name = "btnSelect"
        btnSelect.Size = New Size(74, 27)
        btnSelect.TabIndex = 25
        btnSelect.Text = " Select"
        btnSelect.TextImageRelation = TextImageRelation.ImageBeforeText
        btnSelect.UseVisualStyleBackColor = False
        ' 
        ' btnCancel
        ' 
        btnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnCancel.BackColor = SystemColors.Control
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.Image = My.Resources.Resources.delete
        btnCancel.Location = New Point(326, 229)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New Size(74, 27)
        btnCancel.TabIndex = 26
        btnCancel.Text = " Cancel"
        btnCancel.TextImageRelation = TextImageRelation.ImageBeforeText
        btnCancel.UseVisualStyleBackColor = False
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.BackColor = Color.Transparent
        Label2.Location = New Point(6, 125)
        Label2.Name = "Label2"
        Label2.Size = New Size(263, 13)
        Label2.TabIndex = 27
        Label2.Text = "Other Email Addresses (separate with semi-colon):"
        ' 
        ' txtEmailAddresses
        ' 
        txtEmailAddresses.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        txtEmailAddresses.Location = New Point(9, 141)
        txtEmailAddresses.MultiLine = True
        txtEmailAddresses.Name = "txtEmailAddresses"
        txtEmailAddresses.ScrollBars = ScrollBars.Vertical
        txtEmailAddresses.Size = New Size(391, 78)
        txtEmailAddresses.TabIndex = 28
        ' 
        ' Label3
        ' 
        Label3.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Label3.BackColor = Color.Transparent
        Label3.Font = New Font("Segoe UI", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label3.Location = New Point(196, 9)
        Label3.Name = "Label3"
        Label3.Size = New Size(190, 102)
        Label3.TabIndex = 29
        Label3.Text = "Check the appropriate Client Contact Group(s) to the left and enter any additional email recipients in the textbox below."
        ' 
        ' frmSelectClientContactEmails
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(412, 264)
        Controls.Add(Label3)
        Controls.Add(txtEmailAddresses)
        Controls.Add(Label2)
        Controls.Add(btnSelect)
        Controls.Add(btnCancel)
        Controls.Add(clstCCGroups)
        Controls.Add(Label1)
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        MinimumSize = New Size(420, 294)
        Name = "frmSelectClientContactEmails"
        StartPosition = FormStartPosition.CenterParent
        Text = "Select Client Contact Email Addresses"
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents clstCCGroups As TGCheckedListBox
    Friend WithEvents btnSelect As DJButton
    Friend WithEvents btnCancel As DJButton
    Friend WithEvents Label2 As Label
    Friend WithEvents txtEmailAddresses As BMMultiLineTextBox
    Friend WithEvents Label3 As Label
End Class
