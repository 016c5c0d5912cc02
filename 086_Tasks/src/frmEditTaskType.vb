' A dialog that creates or edits a TaskType's name, description and three colors, with a live
' preview. The three colors live in form fields: on Load they are copied from the type being
' edited, clicking a swatch panel replaces one of them through a color dialog, and reset restores
' the defaults, with each change redrawing the preview. Only Save copies the fields onto the
' TaskType, creating one if none was given, and sets DialogResult OK. The caller then reads the
' TaskType property.
Imports SharedObjects

Public Class frmEditTaskType

#Region "Class Level Variables"

	Private mTaskType As TaskType = Nothing
	Private mBrandName As String = ""
	''' <summary>
	''' These three starting values match the ones ResetColors restores, so change both places
	''' together.
	''' </summary>
	Private mTitleColor As Color = Color.White
	Private mBodyColor As Color = Color.White
	Private mBackgroundColor As Color = Color.FromArgb(57, 81, 133)

#End Region

#Region "Public Properties"

	Public Property TaskType() As TaskType
		Get
			Return mTaskType
		End Get
		Set(ByVal Value As TaskType)
			mTaskType = Value
		End Set
	End Property

#End Region

#Region "Public Methods"

	Public Sub New(ByVal sBrandName As String)

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call.
		Me.Icon = Globals.Favicon
		Me.mBrandName = sBrandName
	End Sub

	''' <summary>
	''' Edit mode: SaveType later writes into this same instance rather than creating a new one.
	''' </summary>
	Public Sub New(ByVal oTaskType As TaskType, ByVal sBrandName As String)

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call.
		Me.Icon = Globals.Favicon
		Me.Text = " Edit Task Type"
		Me.mTaskType = oTaskType
		Me.mBrandName = sBrandName
	End Sub

#End Region

#Region "Private Methods"

	Private Function LoadForm(ByRef erMsg As String) As Boolean

		Try

			' A locked type keeps its name and description read-only, but its colors can still be
			' changed.
			If mTaskType IsNot Nothing Then
				txtName.Text = mTaskType.TypeName
				txtDesc.Text = mTaskType.TypeDesc
				mTitleColor = mTaskType.NameColor
				mBodyColor = mTaskType.TextColor
				mBackgroundColor = mTaskType.BackgroundColor
				txtName.Enabled = Not mTaskType.IsLocked
				txtDesc.Enabled = Not mTaskType.IsLocked
			Else

				pnlTitle.BackColor = mTitleColor
				pnlBody.BackColor = mBodyColor
				pnlBackground.BackColor = mBackgroundColor

			End If

			If SetPreview(erMsg) = False Then Return False

		Catch ex As Exception
			erMsg = ex.Message

			Return False

		End Try

		Return True

	End Function
	Private Function SaveType(ByRef erMsg As String) As Boolean

		Try

			' In create mode the TaskType property stays Nothing until a save succeeds.
			If mTaskType Is Nothing Then mTaskType = New TaskType

			mTaskType.TypeName = txtName.Text
			mTaskType.TypeDesc = txtDesc.Text
			' Every save marks the type as non-system, whether it is new or edited.
			mTaskType.SystemType = False
			mTaskType.NameColor = mTitleColor
			mTaskType.TextColor = mBodyColor
			mTaskType.BackgroundColor = mBackgroundColor

		Catch ex As Exception
			erMsg = ex.Message

			Return False

		End Try

		Return True

	End Function
	''' <summary>
	''' Each color is applied twice, once to the preview element and once to the swatch panel that
	''' is clicked to change it.
	''' </summary>
	Private Function SetPreview(ByRef erMsg As String) As Boolean

		Try

			lblNameText.ForeColor = mTitleColor
			pnlTitle.BackColor = mTitleColor

			lblBodyText.ForeColor = mBodyColor
			pnlBody.BackColor = mBodyColor

			pnlPreview.BackColor = mBackgroundColor
			pnlBackground.BackColor = mBackgroundColor


		Catch ex As Exception
			erMsg = ex.ToString

			Return False

		End Try

		Return True
	End Function
	''' <summary>
	''' The color is passed by reference so the picked value lands straight in the caller's field.
	''' If the dialog is cancelled, the old color is kept, and the preview is redrawn either way.
	''' </summary>
	Private Function ChooseColor(ByRef c As Color, ByRef erMsg As String) As Boolean

		Try

			Dim oColorDialog As New ColorDialog
			oColorDialog.Color = c

			If oColorDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
				c = oColorDialog.Color
			End If

			If SetPreview(erMsg) = False Then Return False

		Catch ex As Exception

			erMsg = ex.ToString

			Return False

		End Try

		Return True

	End Function
	Private Sub ResetColors()

		mTitleColor = Color.White
		mBodyColor = Color.White
		mBackgroundColor = Color.FromArgb(57, 81, 133)

		Dim erMsg As String = ""
		If SetPreview(erMsg) = False Then MsgBox(erMsg, MsgBoxStyle.Exclamation, "Caliber")

	End Sub
	Private Sub frmEditTaskType_Load(sender As Object, e As EventArgs) Handles Me.Load

		Dim erMsg As String = ""
		If LoadForm(erMsg) = False Then MsgBox(erMsg, MsgBoxStyle.Exclamation, mBrandName)

	End Sub
	Private Sub pnlTitle_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTitle.Click

		Dim erMsg As String = ""
		If ChooseColor(mTitleColor, erMsg) = False Then MsgBox(erMsg, MsgBoxStyle.Exclamation, mBrandName)

	End Sub
	Private Sub pnlBody_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlBody.Click

		Dim erMsg As String = ""
		If ChooseColor(mBodyColor, erMsg) = False Then MsgBox(erMsg, MsgBoxStyle.Exclamation, "Caliber")

	End Sub
	Private Sub pnlBackground_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlBackground.Click

		Dim erMsg As String = ""
		If ChooseColor(mBackgroundColor, erMsg) = False Then MsgBox(erMsg, MsgBoxStyle.Exclamation, "Caliber")

	End Sub
	Private Sub btnResetDefaults_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnResetDefaults.Click

		ResetColors()

	End Sub
	Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click

		' Clear any earlier error first so a corrected name does not keep the warning icon.
		ep.SetError(txtName, String.Empty)

		' Only an empty string is rejected, so a name of spaces still passes.
		If txtName.Text = "" Then
			ep.SetError(txtName, "Please give this type a valid name.")
			Exit Sub
		End If

		Dim erMsg As String = ""
		If SaveType(erMsg) = False Then
			MsgBox(erMsg, MsgBoxStyle.Exclamation, mBrandName)
			Exit Sub
		End If

		' Setting DialogResult closes the form when it was shown as a modal dialog.
		Me.DialogResult = Windows.Forms.DialogResult.OK

	End Sub
	Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click

		Me.DialogResult = Windows.Forms.DialogResult.Cancel

	End Sub
	Private Sub frmEditTaskType_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint

		ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)

	End Sub
#End Region

End Class
