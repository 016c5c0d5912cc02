Public Class ToolboxBase

  Private mbLoadedInitial As Boolean = False
  ''' <summary>
  ''' Overrides load the content here. Nothing sets LoadedInitial automatically, so the caller or
  ''' the override must set it once loading is done.
  ''' </summary>
  Public Overridable Sub LoadInitial()

  End Sub

  Public Property LoadedInitial() As Boolean
    Get
      Return mbLoadedInitial
    End Get
    Set(ByVal Value As Boolean)
      mbLoadedInitial = Value
    End Set
  End Property

  ''' <summary>
  ''' The functional area a toolbox's timings are logged under (005 frmMgmtClientListing):
  ''' "Toolboxes." and the toolbox's name.
  ''' </summary>
  Public Overridable ReadOnly Property ToolboxGroupName As String
    Get
      Return "Toolboxes." & Name
    End Get
  End Property

  Private Sub ToolboxBase_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

  End Sub

  Private Sub ToolboxBase_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    Me.ResumeLayout()
    Me.Refresh()
  End Sub

End Class
