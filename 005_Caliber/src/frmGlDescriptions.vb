''' <summary>
''' Dialog for editing a short and a long description, starting from the values passed to the
''' constructor. Save and Cancel only set DialogResult, which closes a modal form. After the dialog
''' returns OK, the caller reads Description, LongDescription and UpdateAllItems.
''' </summary>
Public Class frmGlDescriptions
	Public Sub New(ByVal sDesc As String, ByVal sLongDesc As String)
		InitializeComponent()
		Me.Icon = SharedObjects.Globals.Favicon
		txtDescription.Text = sDesc
		txtLongDescription.Text = sLongDesc
	End Sub
	Public Property Description() As String
		Get
			' The getters trim the text but the setters do not, so a value read back can differ
			' from the value that was set.
			Return txtDescription.Text.Trim
		End Get
		Set(ByVal value As String)
			txtDescription.Text = value
		End Set
	End Property
	Public Property LongDescription() As String
		Get
			Return txtLongDescription.Text.Trim
		End Get
		Set(ByVal value As String)
			txtLongDescription.Text = value
		End Set
	End Property
	ReadOnly Property UpdateAllItems As Boolean
		Get
			Return chkUpdateAll.Checked
		End Get
	End Property
	Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub
	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
	End Sub

	Private Sub frmGlDescriptions_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
		' The gradient is redrawn over the whole client area on every Paint event.
		ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
	End Sub
End Class
