''' <summary>
''' A dialog for choosing how billing entries are sorted. The constructor checks the radio button
''' that matches the passed sort type. Post copies the checked button back into the field and closes
''' with OK, while Cancel closes and leaves the field as passed. Callers read SortType once the
''' dialog returns, and the Paint handler draws a gradient background.
''' </summary>
Public Class frmBESort
	''' <summary>
	''' Reassigned in the constructor, so this default only shows if SortType is read before
	''' construction finishes.
	''' </summary>
	Private mSortType As frmBillingEntry.SortType = frmBillingEntry.SortType.AccountNumber
	Public Sub New(ByVal stSortType As frmBillingEntry.SortType)
		InitializeComponent()

		Me.Icon = SharedObjects.Globals.Favicon
		mSortType = stSortType

		' A value outside these four cases leaves every radio button unchecked.
		Select Case mSortType
			Case frmBillingEntry.SortType.AccountNumber
				Me.rdoAccountNumber.Checked = True

			Case frmBillingEntry.SortType.Address
				Me.rdoAddress.Checked = True

			Case frmBillingEntry.SortType.DisplayName
				Me.rdoDisplay.Checked = True

			Case frmBillingEntry.SortType.LastName
				Me.rdoLastName.Checked = True
		End Select

	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
	End Sub

	Private Sub btnPost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPost.Click
		' If no button is checked, the sort type passed to the constructor is kept.
		If Me.rdoAccountNumber.Checked Then
			mSortType = frmBillingEntry.SortType.AccountNumber
		ElseIf Me.rdoAddress.Checked Then
			mSortType = frmBillingEntry.SortType.Address
		ElseIf Me.rdoDisplay.Checked Then
			mSortType = frmBillingEntry.SortType.DisplayName
		ElseIf Me.rdoLastName.Checked Then
			mSortType = frmBillingEntry.SortType.LastName
		End If

		Me.DialogResult = Windows.Forms.DialogResult.OK
	End Sub

	Public ReadOnly Property SortType() As frmBillingEntry.SortType
		Get
			Return mSortType
		End Get
	End Property

	Private Sub frmBESort_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
		ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
	End Sub
End Class
