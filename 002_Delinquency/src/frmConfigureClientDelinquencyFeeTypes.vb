' A modal dialog that lets the user choose which posting code a client links to a delinquency fee
' type, and saves that link. The constructor fills the combo box from the LoadPostingCodes
' procedure for the client. It preselects the row whose ID matches the passed posting code, or a
' NONE entry with ID 0. Save replaces any existing link with a delete followed by an insert, sent
' in one ExecuteMultiple call. After DialogResult OK, the caller reads the chosen ID and name
' through AssignedPC and AssignedPCName.
Imports CaliberData
Imports AlmeVo.Globals
Imports AlmeVo.xNullFunctions

Public Class frmConfigureClientDelinquencyFeeTypes

	Private mFeeTypeID As Integer = 0
	Private mClientID As Integer = 0
	Private mPostingCodeID As Integer = 0
	Private mPostingCodeName As String = ""
	''' <summary>
	''' True while the constructor fills and preselects the combo, so the SelectedIndexChanged
	''' raised by that preselection does not enable Save; only a later selection by the user does.
	''' </summary>
	Private mbLoading As Boolean = False

	Public Sub New(ByVal FeeTypeName As String _
								, ByVal iFeeTypeID As Integer _
								, ByVal iClientID As Integer _
								, ByVal iPostingCodeID As Integer _
									)

		Me.InitializeComponent()
		Me.Icon = SharedObjects.Globals.Favicon
		Me.mbLoading = True

		Me.mFeeTypeID = iFeeTypeID
		Me.mClientID = iClientID
		Me.mPostingCodeID = iPostingCodeID

		Me.lblProcessName.Text = FeeTypeName

		Call LoadPostingCodes()

		Me.mbLoading = False
	End Sub

	Private Sub LoadPostingCodes()
		Try
			Dim sLoadString As String = ""

			Dim dsClientPostingCodes As New DataSet
			Dim sError As String = ""

			sLoadString = "EXEC [LoadPostingCodes] " & iNull(Me.mClientID, 1, True)

			If Not DT.SelectFill(sLoadString, "PC", dsClientPostingCodes, sError) Then
				MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
				' Leaving here happens before the NONE entry is added, so the combo stays empty
				' and Save will report that nothing is selected.
				Exit Sub
			End If

			Dim pcToSelect As PostingCode = Nothing


			Dim addNoneItem As New PostingCode
			addNoneItem.ID = 0
			addNoneItem.PostingCode = "NONE"
			Me.cmbPostingCodes.Items.Add(addNoneItem)

			' NONE stays selected unless a loaded row matches, e.g. with iPostingCodeID 7 and no
			' row of ID 7 the dialog opens on NONE.
			pcToSelect = addNoneItem

			For Each myRow As DataRow In dsClientPostingCodes.Tables("PC").Rows

				Dim toAdd As New PostingCode(myRow)
				Me.cmbPostingCodes.Items.Add(toAdd)

				If toAdd.ID = Me.mPostingCodeID Then
					pcToSelect = toAdd
				End If

			Next

			If Not pcToSelect Is Nothing Then
				Me.cmbPostingCodes.SelectedItem = pcToSelect
			End If

		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
		End Try
	End Sub

	Public ReadOnly Property AssignedPC() As Integer
		Get
			Return Me.mPostingCodeID
		End Get
	End Property

	Public ReadOnly Property AssignedPCName() As String
		Get
			Return Me.mPostingCodeName
		End Get
	End Property

	Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
		If Me.cmbPostingCodes.SelectedItem Is Nothing Then
			MsgBox("You have not selected a posting code for this fee type, item cannot be saved.", MsgBoxStyle.Information, gBrandName)
			Exit Sub
		End If

		Dim sSQL As New ArrayList

		' Delete existing selection, if any..
		sSQL.Add("DELETE FROM LinkClientPCtoDelinquencyFeeType WHERE ClientID = " & iNull(Me.mClientID, 1, True) & " AND FeeTypeID = " & iNull(Me.mFeeTypeID, 1, True))

		' The fields change before the statements run, but DialogResult becomes OK only when
		' ExecuteMultiple succeeds.
		Me.mPostingCodeID = iNull(CType(Me.cmbPostingCodes.SelectedItem, PostingCode).ID, 0, True)
		Me.mPostingCodeName = sNull(CType(Me.cmbPostingCodes.SelectedItem, PostingCode).PostingCode, 0, True)
		' Choosing NONE still inserts a link row, with PostingCodeID 0, rather than leaving the
		' client and fee type unlinked.
		sSQL.Add("INSERT INTO LinkClientPCtoDelinquencyFeeType (FeeTypeID,ClientID,PostingCodeID) VALUES (" & iNull(Me.mFeeTypeID, 1, True) & "," & iNull(Me.mClientID, 1, True) & "," & iNull(Me.mPostingCodeID, 1, True) & ")")

		Dim sError As String = ""

		' execute everything
		If Not DT.ExecuteMultiple(sSQL, sError) Then
			MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
			Exit Sub
		End If

		' Setting DialogResult on a form shown modally closes it and returns OK to the caller.
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
	End Sub

	Private Sub cmbPostingCodes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPostingCodes.SelectedIndexChanged
		If Not Me.mbLoading Then
			Me.btnSave.Enabled = True
		End If
	End Sub

#Region "Theme Stuff"
	' Paint method for Theme options.
	Private Sub frmConfigureClientDelinquencyFeeTypes_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
		' Repaints the gradient background over the whole client area on every Paint event.
		ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.NewGradient)
	End Sub
#End Region

End Class
