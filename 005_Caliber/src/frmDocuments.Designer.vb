<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocuments
    Inherits Common_Objects.ToolboxBase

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
        Me.components = New System.ComponentModel.Container()
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.uDocs = New CaliberDocuments.ucDocuments()
        Me.SuspendLayout()
        '
        'ofd1
        '
        Me.ofd1.Title = "Select Document to Upload"
        '
        'uDocs
        '
        Me.uDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uDocs.Location = New System.Drawing.Point(0, 0)
        Me.uDocs.Name = "uDocs"
        Me.uDocs.Size = New System.Drawing.Size(491, 292)
        Me.uDocs.TabIndex = 0
        Me.uDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uDocs.ToolbarLocation = CaliberDocuments.ucDocuments.Locations.Bottom
        '
        'frmDocuments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.uDocs)
        Me.Name = "frmDocuments"
        Me.Size = New System.Drawing.Size(491, 292)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ofd1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents uDocs As CaliberDocuments.ucDocuments
End Class
