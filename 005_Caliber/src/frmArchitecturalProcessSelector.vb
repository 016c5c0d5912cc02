' A dialog for choosing an architectural request type, one of the processes allowed for that type
' for one client, and a start date. Building the form loads four tables into one DataSet. Choosing
' a type rebuilds the process list by merging the general type-process links with the client's own
' include and exclude rows. Save closes with OK only once both lists have a selection, and the
' caller then reads the results through the read-only properties.
Imports AlmeVo
Imports SharedObjects
Imports ThemeTools

Public Class frmArchitecturalProcessSelector
	Private mClientID As Integer = 0
	Private mDS As DataSet
	Private mbExists As Boolean = False
	Private mREquestTypeID As Integer = 0

	''' <summary>
	''' mREquestTypeID is set before LoadTypes so the matching type can be preselected, which fills
	''' the process list. The date is shown but disabled.
	''' </summary>
	Public Sub New(iClientID As Integer, UserDef As String, procStartDate As Date, requestTypeID As Integer)
		' This call is required by the designer.
		InitializeComponent()

		Me.Icon = SharedObjects.Globals.Favicon
		mClientID = iClientID
		mREquestTypeID = requestTypeID
		LoadTypes()
		btnSave.Enabled = True

		' Add any initialization after the InitializeComponent() call.
		Me.Size = New System.Drawing.Size(412, 429)
		Me.txtUserDef.Text = UserDef
		Me.txtUserDef.Visible = True
		Me.Label4.Visible = True
		Me.dtpProcesStartDate.EditValue = procStartDate
		Me.dtpProcesStartDate.Value = procStartDate
		Me.dtpProcesStartDate.Enabled = False

		' Checked in the Load handler; without it Load would replace procStartDate with today.
		mbExists = True
	End Sub


	''' <summary>
	''' mREquestTypeID stays 0 here, so a type is preselected only if one has ID 0; the user-defined
	''' fields are hidden and the form is shorter.
	''' </summary>
	Public Sub New(iClientID As Integer)
		InitializeComponent()
		Me.Icon = SharedObjects.Globals.Favicon
		mClientID = iClientID
		LoadTypes()
		btnSave.Enabled = True

		' Add any initialization after the InitializeComponent() call.
		Me.Size = New System.Drawing.Size(412, 237)
		Me.txtUserDef.Visible = False
		Me.Label4.Visible = False
	End Sub

	Private Sub LoadTypes()
		mDS = New DataSet()
		Dim cti As ComboObj = Nothing
		Dim xError As String = ""

		' Each failed fill shows the error and returns, which skips the remaining tables and the
		' preselection.
		If Not Globals.DT.ExecuteSPFill("LoadArchitecturalTypes", "AT", mDS, xError) Then
			MsgBox(xError, MsgBoxStyle.Exclamation, gBrandName)
			Return
		End If

		For Each dr As DataRow In mDS.Tables("AT").Rows
			Dim co As New SharedObjects.ComboObj(iNull(dr("ID"), 0, True), sNull(dr("ArchitecturalType"), 0, True))
			Me.cmbArcTypes.Items.Add(co)
			If co.ID = mREquestTypeID Then cti = co
		Next

		If Not Globals.DT.SelectFill("EXEC [LoadAllClientArchitecturalAppliesToTypes] " & iNull(mClientID, 1, True), "ClientAppliesToTypes", mDS, xError) Then
			MsgBox(xError, MsgBoxStyle.Exclamation, gBrandName)
			Return
		End If

		If Not Globals.DT.SelectFill("EXEC [LoadAllArchitecturalProcess_Types]", "MasterAppliesToTypes", mDS, xError) Then
			MsgBox(xError, MsgBoxStyle.Exclamation, gBrandName)
			Return
		End If

		If Not Globals.DT.SelectFill("exec LoadNotificationProcesses 2", "ArcProcesses", mDS, xError) Then
			MsgBox(xError, MsgBoxStyle.Exclamation, gBrandName)
			Return
		End If

		' Selecting runs cmbArcTypes_SelectedIndexChanged, which reads the other three tables, so
		' this must come after all fills.
		If Not cti Is Nothing Then
			Me.cmbArcTypes.SelectedItem = cti
		End If
	End Sub

	Private Sub cmbArcTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbArcTypes.SelectedIndexChanged
		Dim xTypeID As Integer
		If Me.cmbArcTypes.SelectedItem Is Nothing Then Return
		xTypeID = DirectCast(cmbArcTypes.SelectedItem, ComboObj).ID

		Dim Processes As New ArrayList

		Me.cmbProcesses.SelectedItem = Nothing
		Me.cmbProcesses.SelectedText = ""
		' First pass: add each general process for the type unless any client row for the same
		' type and process is marked Excluded. Second pass: client rows that are not excluded add
		' processes, and excluded ones remove them. Example: general links 3 and 5, client rows (5
		' excluded) and (7 included) give 3 and 7.
		For Each dr As DataRow In mDS.Tables("MasterAppliesToTypes").Select("TypeID = " & iNull(xTypeID, 1, True))
			Dim bAdd As Boolean = True
			For Each dr2 As DataRow In mDS.Tables("ClientAppliesToTypes").Select("TypeID = " & iNull(xTypeID, 1, True) & " AND ProcessID = " & iNull(dr("ProcessID"), 0, True))
				If bNull(dr2("Excluded"), 0, True) Then
					bAdd = False
				End If
			Next

			If bAdd AndAlso Not Processes.Contains(iNull(dr("ProcessID"), 0, True)) Then
				Processes.Add(iNull(dr("ProcessID"), 0, True))
			End If
		Next

		For Each dr2 As DataRow In mDS.Tables("ClientAppliesToTypes").Select("TypeID = " & iNull(xTypeID, 1, True))
			If Not bNull(dr2("Excluded"), 0, True) Then
				If Not Processes.Contains(iNull(dr2("ProcessID"), 0, True)) Then
					Processes.Add(iNull(dr2("ProcessID"), 0, True))
				End If
			ElseIf bNull(dr2("Excluded"), 0, True) AndAlso Processes.Contains(iNull(dr2("ProcessID"), 0, True)) Then
				Processes.Remove(iNull(dr2("ProcessID"), 0, True))
			End If
		Next

		cmbProcesses.Enabled = True
		Me.cmbProcesses.Items.Clear()
		' Items keep the order of Processes; an ID with no ArcProcesses row is dropped, and an ID
		' with several rows appears once per row.
		For Each int As Integer In Processes
			For Each dr3 As DataRow In mDS.Tables("ArcProcesses").Select("ProcessID = " & iNull(int, 1, True))
				Dim co As New SharedObjects.ComboObj(int, sNull(dr3("ProcessName"), 0, True))
				Me.cmbProcesses.Items.Add(co)
			Next
		Next

		' Selecting the first item means Save succeeds whenever the type has at least one process.
		If Me.cmbProcesses.Items.Count > 0 Then cmbProcesses.SelectedIndex = 0
	End Sub

	Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
		If Me.cmbArcTypes.SelectedItem Is Nothing Then
			MsgBox("You must select a request type before proceeding.", MsgBoxStyle.Information, gBrandName)
			Return
		End If
		If Me.cmbProcesses.SelectedItem Is Nothing Then
			MsgBox("You must select a process type before proceeding.", MsgBoxStyle.Information, gBrandName)
			Return
		End If
		' Setting DialogResult closes the modal dialog, after which the caller reads the
		' properties below.
		Me.DialogResult = DialogResult.OK
	End Sub

	Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
		Me.DialogResult = DialogResult.Cancel
	End Sub

	''' <summary>
	''' Read these only after OK, when both combo selections are set.
	''' </summary>
	Public ReadOnly Property RequestTypeID() As Integer
		Get
			Return DirectCast(cmbArcTypes.SelectedItem, ComboObj).ID
		End Get
	End Property

	Public ReadOnly Property RequestType() As String
		Get
			Return DirectCast(cmbArcTypes.SelectedItem, ComboObj).Text
		End Get
	End Property

	Public ReadOnly Property ProcessID() As Integer
		Get
			Return DirectCast(cmbProcesses.SelectedItem, ComboObj).ID
		End Get
	End Property

	Public ReadOnly Property ProcessDatarow() As DataRow
		Get
			Dim dr As DataRow = Nothing
			' The loop stops at the first match; dr remains Nothing when no row matches.
			For Each dr In mDS.Tables("ArcProcesses").Select("ProcessID = " & iNull(ProcessID, 1, True))
				Exit For
			Next
			Return dr
		End Get
	End Property

	Public ReadOnly Property ProcessStartDate() As Date
		Get
			Return dtpProcesStartDate.Value
		End Get
	End Property

	''' <summary>
	''' A new process defaults to today; the edit constructor keeps the date it was given.
	''' </summary>
	Private Sub frmArchitecturalProcessSelector_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		If Not mbExists Then
			dtpProcesStartDate.Value = Date.Today
		End If
	End Sub

	Private Sub frmArchitecturalProcessSelector_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
		PaintGradient(ClientRectangle, e, ThemeTools.Functions.GradientTypes.LeftToRight)
	End Sub

	Private Sub pbHelp_Click(sender As Object, e As EventArgs) Handles pbHelp.Click
		' Shows the help tooltip attached to the clicked help icon.
		ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
	End Sub
End Class
