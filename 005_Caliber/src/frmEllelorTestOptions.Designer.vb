<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEllelorTestOptions
    Inherits System.Windows.Forms.Form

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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.rdo52 = New ControlsLib.BMRadioButton()
        Me.rdo53 = New ControlsLib.BMRadioButton()
        Me.rdo54 = New ControlsLib.BMRadioButton()
        Me.rdo55 = New ControlsLib.BMRadioButton()
        Me.rdo51 = New ControlsLib.BMRadioButton()
        Me.rdo100 = New ControlsLib.BMRadioButton()
        Me.rdo102 = New ControlsLib.BMRadioButton()
        Me.rdo101 = New ControlsLib.BMRadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(158, 188)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Continue"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'rdo52
        '
        Me.rdo52.AutoSize = True
        Me.rdo52.Location = New System.Drawing.Point(21, 57)
        Me.rdo52.Name = "rdo52"
        Me.rdo52.Size = New System.Drawing.Size(61, 17)
        Me.rdo52.TabIndex = 0
        Me.rdo52.Text = "Test 52"
        Me.rdo52.UseVisualStyleBackColor = True
        '
        'rdo53
        '
        Me.rdo53.AutoSize = True
        Me.rdo53.Location = New System.Drawing.Point(21, 80)
        Me.rdo53.Name = "rdo53"
        Me.rdo53.Size = New System.Drawing.Size(61, 17)
        Me.rdo53.TabIndex = 1
        Me.rdo53.Text = "Test 53"
        Me.rdo53.UseVisualStyleBackColor = True
        '
        'rdo54
        '
        Me.rdo54.AutoSize = True
        Me.rdo54.Location = New System.Drawing.Point(21, 103)
        Me.rdo54.Name = "rdo54"
        Me.rdo54.Size = New System.Drawing.Size(61, 17)
        Me.rdo54.TabIndex = 2
        Me.rdo54.Text = "Test 54"
        Me.rdo54.UseVisualStyleBackColor = True
        '
        'rdo55
        '
        Me.rdo55.AutoSize = True
        Me.rdo55.Location = New System.Drawing.Point(21, 126)
        Me.rdo55.Name = "rdo55"
        Me.rdo55.Size = New System.Drawing.Size(61, 17)
        Me.rdo55.TabIndex = 4
        Me.rdo55.Text = "Test 55"
        Me.rdo55.UseVisualStyleBackColor = True
        '
        'rdo51
        '
        Me.rdo51.AutoSize = True
        Me.rdo51.Location = New System.Drawing.Point(21, 34)
        Me.rdo51.Name = "rdo51"
        Me.rdo51.Size = New System.Drawing.Size(61, 17)
        Me.rdo51.TabIndex = 5
        Me.rdo51.Text = "Test 51"
        Me.rdo51.UseVisualStyleBackColor = True
        '
        'rdo100
        '
        Me.rdo100.AutoSize = True
        Me.rdo100.Location = New System.Drawing.Point(158, 34)
        Me.rdo100.Name = "rdo100"
        Me.rdo100.Size = New System.Drawing.Size(67, 17)
        Me.rdo100.TabIndex = 9
        Me.rdo100.Text = "Test 100"
        Me.rdo100.UseVisualStyleBackColor = True
        '
        'rdo102
        '
        Me.rdo102.AutoSize = True
        Me.rdo102.Location = New System.Drawing.Point(158, 80)
        Me.rdo102.Name = "rdo102"
        Me.rdo102.Size = New System.Drawing.Size(67, 17)
        Me.rdo102.TabIndex = 7
        Me.rdo102.Text = "Test 102"
        Me.rdo102.UseVisualStyleBackColor = True
        '
        'rdo101
        '
        Me.rdo101.AutoSize = True
        Me.rdo101.Location = New System.Drawing.Point(158, 57)
        Me.rdo101.Name = "rdo101"
        Me.rdo101.Size = New System.Drawing.Size(67, 17)
        Me.rdo101.TabIndex = 6
        Me.rdo101.Text = "Test 101"
        Me.rdo101.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "1099-MISC"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(155, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "1099-NEC"
        '
        'frmEllelorTestOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(279, 223)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rdo100)
        Me.Controls.Add(Me.rdo102)
        Me.Controls.Add(Me.rdo101)
        Me.Controls.Add(Me.rdo51)
        Me.Controls.Add(Me.rdo55)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.rdo54)
        Me.Controls.Add(Me.rdo53)
        Me.Controls.Add(Me.rdo52)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEllelorTestOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ellelor Test Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button1 As Button
    Friend WithEvents rdo51 As ControlsLib.BMRadioButton
    Friend WithEvents rdo52 As ControlsLib.BMRadioButton
    Friend WithEvents rdo53 As ControlsLib.BMRadioButton
    Friend WithEvents rdo54 As ControlsLib.BMRadioButton
    Friend WithEvents rdo55 As ControlsLib.BMRadioButton
    Friend WithEvents rdo100 As ControlsLib.BMRadioButton
    Friend WithEvents rdo102 As ControlsLib.BMRadioButton
    Friend WithEvents rdo101 As ControlsLib.BMRadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
End Class
