Partial Class ToolboxBase
  Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

  'Required by the Windows Form Designer
  Private Sub InitializeComponent()
    Me.SuspendLayout()
    Me.ResumeLayout(False)

  End Sub

#End Region

End Class
