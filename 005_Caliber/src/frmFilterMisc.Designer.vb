<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilterMisc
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
        Me.cboVendors = New ControlsLib.BMComboBox()
        Me.lblVendor = New System.Windows.Forms.Label()
        Me.cboInspectors = New ControlsLib.BMComboBox()
        Me.lblInspectors = New System.Windows.Forms.Label()
        Me.cboCategories = New ControlsLib.BMComboBox()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.cboItems = New ControlsLib.BMComboBox()
        Me.lblItem = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cboVendors
        '
        Me.cboVendors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVendors.FormattingEnabled = True
        Me.cboVendors.Location = New System.Drawing.Point(5, 69)
        Me.cboVendors.Name = "cboVendors"
        Me.cboVendors.Size = New System.Drawing.Size(173, 21)
        Me.cboVendors.TabIndex = 1
        '
        'lblVendor
        '
        Me.lblVendor.AutoSize = True
        Me.lblVendor.BackColor = System.Drawing.Color.Transparent
        Me.lblVendor.Location = New System.Drawing.Point(4, 53)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(49, 13)
        Me.lblVendor.TabIndex = 2
        Me.lblVendor.Text = "Vendors:"
        '
        'cboInspectors
        '
        Me.cboInspectors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInspectors.FormattingEnabled = True
        Me.cboInspectors.Location = New System.Drawing.Point(5, 20)
        Me.cboInspectors.Name = "cboInspectors"
        Me.cboInspectors.Size = New System.Drawing.Size(173, 21)
        Me.cboInspectors.TabIndex = 3
        '
        'lblInspectors
        '
        Me.lblInspectors.AutoSize = True
        Me.lblInspectors.BackColor = System.Drawing.Color.Transparent
        Me.lblInspectors.Location = New System.Drawing.Point(4, 4)
        Me.lblInspectors.Name = "lblInspectors"
        Me.lblInspectors.Size = New System.Drawing.Size(59, 13)
        Me.lblInspectors.TabIndex = 4
        Me.lblInspectors.Text = "Inspectors:"
        '
        'cboCategories
        '
        Me.cboCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategories.FormattingEnabled = True
        Me.cboCategories.Location = New System.Drawing.Point(5, 118)
        Me.cboCategories.Name = "cboCategories"
        Me.cboCategories.Size = New System.Drawing.Size(173, 21)
        Me.cboCategories.TabIndex = 5
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblCategory.Location = New System.Drawing.Point(4, 102)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(52, 13)
        Me.lblCategory.TabIndex = 6
        Me.lblCategory.Text = "Category:"
        '
        'cboItems
        '
        Me.cboItems.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItems.Enabled = False
        Me.cboItems.FormattingEnabled = True
        Me.cboItems.Location = New System.Drawing.Point(6, 167)
        Me.cboItems.Name = "cboItems"
        Me.cboItems.Size = New System.Drawing.Size(172, 21)
        Me.cboItems.TabIndex = 7
        '
        'lblItem
        '
        Me.lblItem.AutoSize = True
        Me.lblItem.BackColor = System.Drawing.Color.Transparent
        Me.lblItem.Location = New System.Drawing.Point(5, 151)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(30, 13)
        Me.lblItem.TabIndex = 8
        Me.lblItem.Text = "Item:"
        '
        'frmFilterMisc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.cboItems)
        Me.Controls.Add(Me.lblItem)
        Me.Controls.Add(Me.cboCategories)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.cboInspectors)
        Me.Controls.Add(Me.lblInspectors)
        Me.Controls.Add(Me.cboVendors)
        Me.Controls.Add(Me.lblVendor)
        Me.MinimumSize = New System.Drawing.Size(186, 207)
        Me.Name = "frmFilterMisc"
        Me.Size = New System.Drawing.Size(186, 207)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboVendors As ControlsLib.BMComboBox
    Friend WithEvents lblVendor As Label
    Friend WithEvents cboInspectors As ControlsLib.BMComboBox
    Friend WithEvents lblInspectors As Label
    Friend WithEvents cboCategories As ControlsLib.BMComboBox
    Friend WithEvents lblCategory As Label
    Friend WithEvents cboItems As ControlsLib.BMComboBox
    Friend WithEvents lblItem As Label
End Class
