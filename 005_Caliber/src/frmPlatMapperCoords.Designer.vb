<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlatMapperCoords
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPlatMapperCoords))
        lstCoords = New ControlsLib.TGListBox()
        SuspendLayout()
        ' 
        ' lstCoords
        ' 
        lstCoords.Dock = DockStyle.Fill
        lstCoords.FormattingEnabled = True
        lstCoords.Location = New Point(0, 0)
        lstCoords.Name = "lstCoords"
        lstCoords.SelectionMode = SelectionMode.None
        lstCoords.Size = New Size(140, 148)
        lstCoords.TabIndex = 2
        ' 
        ' frmPlatMapperCoords
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(140, 148)
        Controls.Add(lstCoords)
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Name = "frmPlatMapperCoords"
        Text = "frmPlatMapperCoords"
        ResumeLayout(False)
    End Sub

    Friend WithEvents lstCoords As ControlsLib.TGListBox
End Class
