' A rich text editor control that pairs a RichTextBox with a toolbar for font, size, style, color,
' alignment and raised or lowered text. Data flows both ways through the toolbar's checked and
' text state. When the selection changes, RefreshToolbarStyles copies the selection's formatting
' into the buttons and boxes. When a button is clicked, its handler first updates the button
' state, then an Apply method rebuilds the formatting from the combined toolbar state and writes
' it to the selection. EditControl exposes the inner box to callers.
Imports System.Windows.Forms

Public Class BMRichText

	Private selectionStart As Integer
	Private selectionLength As Integer

	Public Sub New()

		InitializeComponent()

		' The five common names come first, then every installed family, so a listed name that is
		' also installed appears twice.
		ddFont.Items.Add("Microsoft Sans Serif")
		ddFont.Items.Add("Tahoma")
		ddFont.Items.Add("Arial")
		ddFont.Items.Add("Times New Roman")
		ddFont.Items.Add("Courier New")
		For Each fontFam As FontFamily In FontFamily.Families
			ddFont.Items.Add(fontFam.Name)
		Next
		' Sizes are stored as text, and ApplyFont parses the box's text back into a Single.
		ddFontSize.Items.Add("8")
		ddFontSize.Items.Add("9")
		ddFontSize.Items.Add("10")
		ddFontSize.Items.Add("11")
		ddFontSize.Items.Add("12")
		ddFontSize.Items.Add("14")
		ddFontSize.Items.Add("16")
		ddFontSize.Items.Add("18")
		ddFontSize.Items.Add("20")
		ddFontSize.Items.Add("22")
		ddFontSize.Items.Add("24")
		ddFontSize.Items.Add("26")
		ddFontSize.Items.Add("28")
		ddFontSize.Items.Add("36")
		ddFontSize.Items.Add("48")
		ddFontSize.Items.Add("72")

		' Syncs the toolbar with the formatting of the empty box at startup.
		Me.RefreshToolbarStyles()

	End Sub

	''' <summary>
	''' Gives callers direct access to the text, RTF and selection of the inner box.
	''' </summary>
	Public ReadOnly Property EditControl() As RichTextBox
		Get
			Return richEdit
		End Get
	End Property

	Private Sub RefreshToolbarStyles()


		'set up sub / sup first in case of error changeing font characteristics

		Dim offset As Integer = richEdit.SelectionCharOffset
		' A positive offset checks superscript, a negative one checks subscript, and zero checks
		' neither, so ApplySubSub's 5 and -5 round-trip.
		Dim tr As Boolean = offset > 0
		btnSup.Checked = tr

		Dim lo As Boolean = offset < 0
		btnSub.Checked = lo

		' SelectionFont is Nothing when the selection mixes fonts, and then the font box, size box
		' and style buttons keep their previous values.
		Dim fnt As Font = richEdit.SelectionFont

		Try

			If fnt Is Nothing = False Then

				ddFont.Text = fnt.Name
				ddFontSize.Text = fnt.Size.ToString
				' Each style is a bit flag tested on its own, so Bold Or Italic checks both
				' buttons.
				Dim bld As Boolean = ((fnt.Style And FontStyle.Bold) = FontStyle.Bold)
				btnBold.Checked = bld
				Dim itl As Boolean = ((fnt.Style And FontStyle.Italic) = FontStyle.Italic)
				btnItalic.Checked = itl
				Dim undl As Boolean = ((fnt.Style And FontStyle.Underline) = FontStyle.Underline)
				btnUnderline.Checked = undl
				Dim strk As Boolean = ((fnt.Style And FontStyle.Strikeout) = FontStyle.Strikeout)
				btnStrikeOut.Checked = strk

			End If

		Catch ex As Exception
		End Try

		Dim cl As Color = richEdit.SelectionColor
		' A Transparent selection color is replaced by black in the box and on the swatch, so
		' ApplyFont never writes back a transparent color.
		If cl = Color.Transparent Then
			cl = Color.Black
			richEdit.SelectionColor = Color.Black
		End If
		btnColor.BackColor = cl

		Dim align As System.Windows.Forms.HorizontalAlignment = richEdit.SelectionAlignment
		btnLeft.Checked = CBool(IIf(align = System.Windows.Forms.HorizontalAlignment.Left, True, False))
		btnCenter.Checked = CBool(IIf(align = System.Windows.Forms.HorizontalAlignment.Center, True, False))
		btnRight.Checked = CBool(IIf(align = System.Windows.Forms.HorizontalAlignment.Right, True, False))

	End Sub

	Private Sub richEdit_SelectionChanged(sender As Object, e As EventArgs) Handles richEdit.SelectionChanged

		RefreshToolbarStyles()

	End Sub

	Private Sub ApplyFont()

		' Starts from Regular (0) and ORs in each checked style. For example, Bold plus Underline
		' gives Bold Or Underline.
		Dim fontStyle As FontStyle = CType(0, FontStyle)

		If btnItalic.Checked Then fontStyle = fontStyle Or FontStyle.Italic
		If btnUnderline.Checked Then fontStyle = fontStyle Or FontStyle.Underline
		If btnBold.Checked Then fontStyle = fontStyle Or FontStyle.Bold
		If btnStrikeOut.Checked Then fontStyle = fontStyle Or FontStyle.Strikeout

		Dim fontSize As Single
		' Text that is not a number, such as "abc", falls back to 8 points.
		If Single.TryParse(ddFontSize.Text, fontSize) = False Then
			fontSize = 8.0
		End If

		' If the Font constructor throws, the exception is swallowed and the selection keeps its
		' font, while the color below is still applied.
		Try
			richEdit.SelectionFont = New Font(ddFont.Text, fontSize, fontStyle)
		Catch ex As Exception
		End Try
		richEdit.SelectionColor = btnColor.BackColor

	End Sub

	Private Sub ApplyAlign()

		' Left is used when no button is checked. The click handlers keep exactly one checked.
		Dim align As HorizontalAlignment = HorizontalAlignment.Left
		If btnLeft.Checked Then align = HorizontalAlignment.Left
		If btnCenter.Checked Then align = HorizontalAlignment.Center
		If btnRight.Checked Then align = HorizontalAlignment.Right

		richEdit.SelectionAlignment = align

	End Sub

	Private Sub ApplySubSub()

		If btnSub.Checked Then
			' SelectionCharOffset is in pixels, so text moves 5 pixels below or above the
			' baseline.
			richEdit.SelectionCharOffset = -5
		End If
		If btnSup.Checked Then
			richEdit.SelectionCharOffset = 5
		End If

	End Sub

	Private Sub btnColor_Click(sender As Object, e As EventArgs) Handles btnColor.Click

		Dim newColor = New ColorDialog()
		' Cancelling the dialog leaves both the swatch and the selection unchanged.
		If newColor.ShowDialog = DialogResult.OK Then
			btnColor.BackColor = newColor.Color
			ApplyFont()
		End If

	End Sub

	Private Sub btnBold_Click(sender As Object, e As EventArgs) Handles btnBold.Click

		' The toggle must happen before ApplyFont, because ApplyFont reads every style button's
		' checked state.
		btnBold.Checked = Not btnBold.Checked
		ApplyFont()

	End Sub

	Private Sub btnItalic_Click(sender As Object, e As EventArgs) Handles btnItalic.Click

		btnItalic.Checked = Not btnItalic.Checked
		ApplyFont()

	End Sub

	Private Sub btnUnderline_Click(sender As Object, e As EventArgs) Handles btnUnderline.Click

		btnUnderline.Checked = Not btnUnderline.Checked
		ApplyFont()

	End Sub

	Private Sub btnStrikeOut_Click(sender As Object, e As EventArgs) Handles btnStrikeOut.Click

		btnStrikeOut.Checked = Not btnStrikeOut.Checked
		ApplyFont()

	End Sub

	Private Sub btnLeft_Click(sender As Object, e As EventArgs) Handles btnLeft.Click

		' The three alignment buttons act as one group, with one checked at a time.
		btnLeft.Checked = True
		btnCenter.Checked = False
		btnRight.Checked = False
		ApplyAlign()

	End Sub

	Private Sub btnCenter_Click(sender As Object, e As EventArgs) Handles btnCenter.Click

		btnCenter.Checked = True
		btnLeft.Checked = False
		btnRight.Checked = False
		ApplyAlign()

	End Sub

	Private Sub btnRight_Click(sender As Object, e As EventArgs) Handles btnRight.Click

		btnRight.Checked = True
		btnLeft.Checked = False
		btnCenter.Checked = False
		ApplyAlign()

	End Sub

	Private Sub btnSub_Click(sender As Object, e As EventArgs) Handles btnSub.Click

		' Checking one of subscript or superscript clears the other, so ApplySubSub never sees
		' both checked.
		btnSub.Checked = Not btnSub.Checked
		btnSup.Checked = False
		ApplySubSub()

	End Sub

	Private Sub btnSup_Click(sender As Object, e As EventArgs) Handles btnSup.Click

		btnSup.Checked = Not btnSup.Checked
		btnSub.Checked = False
		ApplySubSub()

	End Sub


	Private Sub btnCut_Click(sender As Object, e As EventArgs) Handles btnCut.Click

		' Cut, Copy and Paste use the system clipboard through the RichTextBox.
		richEdit.Cut()

	End Sub

	Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click

		richEdit.Copy()

	End Sub

	Private Sub btnPaste_Click(sender As Object, e As EventArgs) Handles btnPaste.Click

		richEdit.Paste()

	End Sub

	Private Sub ddFontSize_KeyDown(sender As Object, e As KeyEventArgs)

		If e.KeyValue = Keys.Enter Then
			Dim newVal As Single
			If Single.TryParse(ddFont.Text, newVal) = False Then
				newVal = 8.0
				ddFont.Text = newVal.ToString()
			End If
			ApplyFont()
		End If

	End Sub

	Private Sub ddFont_DropDownClosed(sender As Object, e As EventArgs) Handles ddFont.DropDownClosed

		' Applies the font picked from the list once the list closes.
		ApplyFont()

	End Sub

	Private Sub ddFontSize_DropDownClosed(sender As Object, e As EventArgs) Handles ddFontSize.DropDownClosed

		ApplyFont()

	End Sub

End Class
