<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditResult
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditResult))
        Me.lblQuestion = New System.Windows.Forms.Label()
        Me.btnMaster = New ControlsLib.DJButton()
        Me.btnRecurring = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.SuspendLayout()
        '
        'lblQuestion
        '
        Me.lblQuestion.AutoSize = True
        Me.lblQuestion.Location = New System.Drawing.Point(12, 9)
        Me.lblQuestion.Name = "lblQuestion"
        Me.lblQuestion.Size = New System.Drawing.Size(402, 13)
        Me.lblQuestion.TabIndex = 0
        Me.lblQuestion.Text = "Do you wish to save your changes to the Master Template or this single task?"
        '
        'btnMaster
        '
        Me.btnMaster.Location = New System.Drawing.Point(93, 41)
        Me.btnMaster.Name = "btnMaster"
        Me.btnMaster.Size = New System.Drawing.Size(75, 27)
        Me.btnMaster.TabIndex = 1
        Me.btnMaster.Text = "Master"
        Me.btnMaster.UseVisualStyleBackColor = False
        '
        'btnRecurring
        '
        Me.btnRecurring.Location = New System.Drawing.Point(174, 41)
        Me.btnRecurring.Name = "btnRecurring"
        Me.btnRecurring.Size = New System.Drawing.Size(75, 27)
        Me.btnRecurring.TabIndex = 2
        Me.btnRecurring.Text = "Recurring"
        Me.btnRecurring.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(255, 41)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 27)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'frmEditResult
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(423, 84)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnRecurring)
        Me.Controls.Add(Me.btnMaster)
        Me.Controls.Add(Me.lblQuestion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEditResult"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Alter Task"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblQuestion As Label
    Friend WithEvents btnMaster As ControlsLib.DJButton
    Friend WithEvents btnRecurring As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton

End Class
