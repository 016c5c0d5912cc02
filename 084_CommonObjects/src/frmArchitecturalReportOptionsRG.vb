' Collects the settings for an architectural report in a dialog: sort direction, which date to
' filter from, request types, one process and its stages, and primary statuses. The caller
' constructs it, calls LoadData to fill the request types and processes from stored procedures,
' and then sets or reads the public properties, which map straight onto control state.
' LoadControls keeps the stage table in mDS. Choosing a process filters that table into the stage
' list, so the stage list stays empty while <All> is selected.
Imports AlmeVo.xNullFunctions
Imports ControlsLib
Imports SharedObjects
Imports AlmeVo
Imports System.Data.SqlClient
Public Class frmArchitecturalReportOptionsRG
	''' <summary>
	''' Holds the "DP" process table and the "DS" stage table from LoadControls. The stage handler
	''' reads "DS" on every process change, so LoadControls must run before any process is chosen.
	''' </summary>
	Private mDS As System.Data.DataSet
	Private bLoading As Boolean = False

	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		FillSortingOptions()
	End Sub

	Private Sub FillSortingOptions()
		cboSortOrder.Properties.Items.Clear()
		cboSortOrder.Properties.Items.Add("Ascending") 'Index = 0
		cboSortOrder.Properties.Items.Add("Descending") 'Index = 1
		' SortOrder hands back this index as its value, so 0 means ascending and 1 means
		' descending.
		cboSortOrder.SelectedIndex = 0
	End Sub
	Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
		Me.DialogResult = DialogResult.OK
	End Sub

	Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
		Me.DialogResult = DialogResult.Cancel
	End Sub

	''' <summary>
	''' Until this has run, the setters for ArchitecturalProcessID, Stages and RequestTypes find no
	''' items and change nothing.
	''' </summary>
	Public Sub LoadData()
		LoadArcTypes()
		LoadControls() ''This Load Architectural Stages
	End Sub

	Private Sub LoadControls()
		Dim mSQL As String = ""
		Dim mError As String = ""
		mDS = New DataSet

		mSQL = "EXEC LoadNotificationProcesses 2" 'Architectural

		' If either fill fails, the method returns before the process combo is filled, which
		' leaves the combo empty.
		If Not DT.SelectFill(mSQL, "DP", mDS, mError) Then 'Processes
			MsgBox(mError, MsgBoxStyle.Exclamation, gBrandName)
			Exit Sub
		End If

		mSQL = "EXEC [LoadAllArchitecturalStages]"

		If Not DT.SelectFill(mSQL, "DS", mDS, mError) Then 'Stages
			MsgBox(mError, MsgBoxStyle.Exclamation, gBrandName)
			Exit Sub
		End If

		cboArchitecturalProcess.Items.Clear()

		' The <All> entry carries value 0. ArchitecturalProcessID returns that 0, and the
		' selection handler treats it as meaning no stages to list.
		Dim mLIAll As New ListItem("<All>", 0)
		cboArchitecturalProcess.Items.Add(mLIAll)

		For Each DR As DataRow In mDS.Tables("DP").Rows
			Dim mLI As New ListItem(sNull(DR("ProcessName")), iNull(DR("ProcessID")))
			cboArchitecturalProcess.Items.Add(mLI)
		Next

		' Setting the index raises SelectedIndexChanged, which rebuilds clbStages for <All> and so
		' empties it.
		cboArchitecturalProcess.SelectedIndex = 0


	End Sub

	Private Sub LoadArcTypes()
		' This local dataset hides the mDS field, so the types table is not kept after loading.
		Dim mDS As New DataSet
		Dim mSQL As String = ""
		Dim mError As String = ""
		If Not DT.ExecuteSPFill("[LoadArchitecturalTypes]", "ARCTypes", mDS, mError) Then
			MsgBox(mError, MsgBoxStyle.Information, gBrandName)
			Exit Sub
		End If
		Dim mList As New List(Of ComboObj)

		' Each row becomes a ComboObj holding its ID and type name. RequestTypes reads that ID
		' back.
		For Each DR As DataRow In mDS.Tables("ArcTypes").Rows
			clbRequestTypes.Items.Add(New ComboObj(CInt(iNull(DR("ID"))), sNull(DR("ArchitecturalType"))))
		Next
	End Sub

	''' <summary>
	''' If neither radio button is checked, the getter returns the enum's default value. The setter
	''' ignores any other enum value.
	''' </summary>
	Public Property DateFromOption() As ViewerSettings.DateFromOptions
		Get
			If rStartDate.Checked Then
				Return ViewerSettings.DateFromOptions.CreatedDate
			ElseIf rNextActionDate.Checked Then
				Return ViewerSettings.DateFromOptions.LastActionDate
			End If
		End Get
		Set(value As ViewerSettings.DateFromOptions)
			Select Case value
				Case ViewerSettings.DateFromOptions.CreatedDate
					rStartDate.Checked = True
					rNextActionDate.Checked = False
				Case ViewerSettings.DateFromOptions.LastActionDate
					rStartDate.Checked = False
					rNextActionDate.Checked = True
			End Select
		End Set
	End Property

	''' <summary>
	''' Nothing selected (-1) is reported as 0, which is ascending.
	''' </summary>
	Public Property SortOrder As Integer
		Get
			If cboSortOrder.SelectedIndex = -1 Then
				Return 0
			Else
				Return cboSortOrder.SelectedIndex
			End If
		End Get
		Set(value As Integer)
			cboSortOrder.SelectedIndex = value
		End Set
	End Property

	Public Property IgnoreReportGroupDateRange As Boolean
		Get
			Return chkIgnoreDateRange.Checked
		End Get
		Set(value As Boolean)
			chkIgnoreDateRange.Checked = value
		End Set
	End Property

	''' <summary>
	''' Forcing the box back to checked makes it behave like a button, so every click reaches the
	''' Click handler and calls CheckAll again.
	''' </summary>
	Private Sub chkChkAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkChkAll.CheckedChanged
		chkChkAll.Checked = True
	End Sub

	Private Sub chkChkAll_Click(sender As Object, e As EventArgs) Handles chkChkAll.Click
		chkChkAll.Checked = True
		CheckAll(True)
	End Sub

	Private Sub CheckAll(checked As Boolean)
		For i = 0 To clbRequestTypes.ItemCount - 1
			clbRequestTypes.SetItemChecked(i, checked)
		Next
	End Sub

	Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
		chkUncheckAll.Checked = False
	End Sub

	Private Sub chkUncheckAll_Click(sender As Object, e As EventArgs) Handles chkUncheckAll.Click
		chkUncheckAll.Checked = False
		CheckAll(False)
	End Sub

	''' <summary>
	''' Turning the filter off disables the request type list and clears all its checks.
	''' RequestTypes then returns every loaded ID.
	''' </summary>
	Private Sub chkFilter_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilter.CheckedChanged
		If chkFilter.Checked = True Then
			clbRequestTypes.Enabled = True
			chkChkAll.Enabled = True
			chkUncheckAll.Enabled = True
		Else
			clbRequestTypes.Enabled = False
			chkChkAll.Enabled = False
			chkUncheckAll.Enabled = False
			CheckAll(False)
		End If
	End Sub

	Private Sub cboArchitecturalProcess_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboArchitecturalProcess.SelectedIndexChanged
		bLoading = True
		clbStages.Items.Clear()

		If cboArchitecturalProcess.SelectedItem IsNot Nothing Then
			Dim LI As ListItem = cboArchitecturalProcess.SelectedItem
			If LI.Value > 0 Then
				' Takes the "DS" rows for the chosen ProcessID, sorted by StageName. Each one is
				' shown as code and name, for example "A01 - Review", and added already checked,
				' so a newly chosen process starts with all of its stages selected.
				For Each DR As DataRow In mDS.Tables("DS").Select("ProcessID = " & iNull(LI.Value, 1), "StageName")
					Dim mLI As New ListItem(sNull(DR("StageCode")) & " - " & sNull(DR("StageName")), iNull(DR("StageID")))
					clbStages.Items.Add(mLI, True)
				Next
			End If
		End If
		bLoading = False
	End Sub

	Public Property ShowCalUserEntries As Boolean
		Get
			Return chkCreatedByCalUser.Checked
		End Get
		Set(value As Boolean)
			chkCreatedByCalUser.Checked = value
		End Set
	End Property

	Public Property ShowHomeOwnerEntries As Boolean
		Get
			Return chkCreatedByHO.Checked
		End Get
		Set(value As Boolean)
			chkCreatedByHO.Checked = value
		End Set
	End Property

	Public Property ShowNonBoardMemberOkNotes As Boolean
		Get
			Return chkShowNonBoardMemberOkNotes.Checked
		End Get
		Set(value As Boolean)
			chkShowNonBoardMemberOkNotes.Checked = value
		End Set
	End Property

	''' <summary>
	''' With the filter on, the getter returns the checked IDs in list order. With it off, it
	''' returns every ID. The setter acts only when the filter is on and both lists have items, so
	''' set FilterByRequestType first.
	''' </summary>
	Public Property RequestTypes As List(Of Integer)
		Get
			Dim mList As New List(Of Integer)
			If chkFilter.Checked Then
				For i = 0 To clbRequestTypes.CheckedItemsCount - 1
					mList.Add(CType(clbRequestTypes.CheckedItems()(i), ComboObj).ID)
				Next
			Else
				For Each CBI As ComboObj In clbRequestTypes.Items
					mList.Add(CBI.ID)
				Next
			End If
			Return mList
		End Get
		Set(value As List(Of Integer))
			If clbRequestTypes.ItemCount > 0 AndAlso value.Count > 0 AndAlso chkFilter.Checked Then

				Dim CLI As DevExpress.XtraEditors.Controls.CheckedListBoxItem
				For nIndex As Integer = 0 To clbRequestTypes.ItemCount() - 1
					CLI = clbRequestTypes.GetItem(nIndex)
					clbRequestTypes.SetItemChecked(nIndex, value.Contains(CLI.Value.ID))
				Next
			End If
		End Set
	End Property

	Public Property FilterByRequestType As Boolean
		Get
			Return chkFilter.Checked
		End Get
		Set(value As Boolean)
			chkFilter.Checked = value
		End Set
	End Property

	''' <summary>
	''' For a positive value that matches an item, the setter selects it, and the stage handler then
	''' rechecks all of that process's stages. Values of zero or less, or with no match, leave the
	''' selection as it is. So set Stages after this property.
	''' </summary>
	Public Property ArchitecturalProcessID As Integer
		Get
			If cboArchitecturalProcess.SelectedItem IsNot Nothing Then
				Return CType(cboArchitecturalProcess.SelectedItem, ListItem).Value
			End If
			Return 0
		End Get
		Set(value As Integer)
			If value > 0 Then
				For Each LI As ListItem In cboArchitecturalProcess.Items
					If LI.Value = value Then
						cboArchitecturalProcess.SelectedItem = LI
						Exit For
					End If
				Next
			End If
		End Set
	End Property

	''' <summary>
	''' Inside the getter, assigning to Stages sets the property's implicit return value. The setter
	''' checks exactly the listed IDs and unchecks every other stage.
	''' </summary>
	Public Property Stages As List(Of Integer)
		Get
			Stages = New List(Of Integer)
			For Each mLI As ListItem In clbStages.CheckedItems
				Stages.Add(mLI.Value)
			Next
		End Get
		Set(value As List(Of Integer))
			For i = 0 To clbStages.ItemCount - 1
				Dim mLI As ListItem = TryCast(CType(clbStages.GetItem(i), DevExpress.XtraEditors.Controls.CheckedListBoxItem).Value, ListItem)
				If mLI IsNot Nothing Then
					clbStages.SetItemChecked(i, value.Contains(mLI.Value))
				End If
			Next
		End Set
	End Property

	Public Property PrimarySatuses As List(Of Integer)
		Get
			'return -1,-2,-3 for Open, Approved, Rejected
			PrimarySatuses = New List(Of Integer)
			If chkOpen.Checked Then PrimarySatuses.Add(-1)
			If chkApproved.Checked Then PrimarySatuses.Add(-2)
			If chkRejected.Checked Then PrimarySatuses.Add(-3)
		End Get
		Set(value As List(Of Integer))
			chkOpen.Checked = value.Contains(-1)
			chkApproved.Checked = value.Contains(-2)
			chkRejected.Checked = value.Contains(-3)
		End Set
	End Property

End Class
