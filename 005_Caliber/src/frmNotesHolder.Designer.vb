<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNotesHolder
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
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNotesHolder))
        Me.fNotes = New Caliber.ucAccountNotes
        Me.SuspendLayout()
        '
        'fNotes
        '
        Me.fNotes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.fNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fNotes.Location = New System.Drawing.Point(0, 0)
        Me.fNotes.Name = "fNotes"
        Me.fNotes.Size = New System.Drawing.Size(848, 147)
        Me.fNotes.TabIndex = 0
        '
        'frmNotesHolder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(848, 147)
        Me.Controls.Add(Me.fNotes)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNotesHolder"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Notes"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents imageList1 As System.Windows.Forms.ImageList
    Friend WithEvents fNotes As Caliber.ucAccountNotes
End Class
