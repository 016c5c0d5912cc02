' Shows a user report definition for editing. The constructor sets up the column grid and the
' base-type combo, fills the combo with report types, then copies the definition's values into the
' controls. The report type list is built from id and caption pairs, and many accounting reports
' are left out when the express flag is set. SortOptions lays out three option panels: it stores
' an ordered list of ReportOptionPosition entries in each panel's Tag, then calls
' arrangeExtraControls, which reads that Tag back.
Imports SharedObjects
Partial Public Class frmReportDefinition
	Inherits DevExpress.XtraEditors.XtraForm

	Public Sub New(urd As UserReportDefinition)
		InitializeComponent()

		Me.Icon = Globals.Favicon
		dgColumns.CustomSort = True
		dgColumns.DisableSorting()
		dgColumns.AllowGridPopupMenu = False
		mURD = urd
		cmbBaseType.Properties.Sorted = True
		' LoadBaseTypes must run before LoadDefinition. LoadDefinition selects the base type by
		' searching the combo's items, so an empty combo would leave nothing selected.
		LoadBaseTypes()
		LoadDefinition()

	End Sub

	Private Sub LoadBaseTypes()
		Dim l As New List(Of SharedObjects.ComboObj)
		' The first ComboObj argument is the id that LoadDefinition compares with the definition's
		' BaseType. The second argument is the caption shown in the combo.
		If Not Globals.gCaliberExpress Then
			l.Add(New ComboObj(7, "Accounts Payable Aging Report"))
			l.Add(New ComboObj(0, "Accounts Receivable Aging Report"))
			l.Add(New ComboObj(152, "Accounts Receivable Aging Report By Single CC"))
			l.Add(New ComboObj(1, "AR Aging Report - Detailed"))
			l.Add(New ComboObj(153, "AR Aging Report - Detailed By Single CC"))
			l.Add(New ComboObj(73, "AR Aging Report - Detailed by TAcct"))
			l.Add(New ComboObj(154, "AR Aging Report - Detailed by TAcct And Single CC"))
			l.Add(New ComboObj(20, "AR Aging Report - Detailed by Posting Code"))
			l.Add(New ComboObj(132, "AR Aging by Posting Code Report"))
			l.Add(New ComboObj(155, "AR Aging by Posting Code Report And Single CC"))
			l.Add(New ComboObj(112, "AR Transaction Report"))
			l.Add(New ComboObj(2, "Balance Sheet"))
			l.Add(New ComboObj(3, "Balance Sheet by CC"))
			l.Add(New ComboObj(31, "Balance Sheet Comparison"))
			l.Add(New ComboObj(24, "ACH Payment Plan Report"))
		End If
		l.Add(New ComboObj(9, "Homeowner Report"))
		If Not Globals.gCaliberExpress Then
			l.Add(New ComboObj(4, "Income Statement"))
			l.Add(New ComboObj(32, "Income Statement Prior Year Comparison"))
			l.Add(New ComboObj(171, "Income Statement Prior Year Comparison by CC"))
			l.Add(New ComboObj(10, "Prepaid Report"))
			l.Add(New ComboObj(11, "General Ledger Report"))
			l.Add(New ComboObj(45, "General Ledger by CC Report"))
			l.Add(New ComboObj(67, "General Ledger Report - Basic"))
			l.Add(New ComboObj(68, "General Ledger Report - Basic by CC"))
			l.Add(New ComboObj(25, "GL Trial Balance Report"))
		End If
		l.Add(New ComboObj(38, "Tenant/Contact Report"))
		l.Add(New ComboObj(14, "Budget Comparison Report"))
		l.Add(New ComboObj(148, "Budget Comparison Summary Report"))
		l.Add(New ComboObj(18, "Budget Comparison Report by CC"))
		l.Add(New ComboObj(81, "Rent Roll Report"))
		l.Add(New ComboObj(159, "Rent Roll Report By CC"))
		If Not Globals.gCaliberExpress Then
			l.Add(New ComboObj(30, "AP Distribution Report"))
		End If

		l.Add(New ComboObj(96, "Unit Report"))
		l.Add(New ComboObj(58, "Pass/Badge/Key Report"))
		l.Add(New ComboObj(28, "Homeowner Resale Report"))
		l.Add(New ComboObj(50, "Homeowner Activity Report"))
		l.Add(New ComboObj(150, "Homeowner Activity Report By CC"))
		l.Add(New ComboObj(137, "Homeowner Activity Report Detailed"))
		l.Add(New ComboObj(151, "Homeowner Activity Report Detailed By CC"))
		l.Sort()
		cmbBaseType.Properties.Items.AddRange(l)
		cmbBaseType.Properties.Sorted = True

	End Sub

	Private Sub LoadDefinition()
		txtReportName.Text = mURD.ReportName
		txtDescription.Text = mURD.Description
		chkCurrentOwners.Checked = mURD.IncludeCurrentOwners
		chkPriorOwners.Checked = mURD.IncludePriorOwners
		chkHideZeroBal.Checked = mURD.HideZeroBalances
		chkUseCondensedCurrency.Checked = mURD.UseCondensedCurrency
		chkIncludeRenters1.Checked = mURD.IncludeRenters
		chkIncludeOtherContactTypes.Checked = mURD.IncludeOtherContacts
		chkIncludeTAccts.Checked = mURD.IncludeTAcct
		' If no item's ID equals BaseType, the combo keeps no selection. For example, a definition
		' based on the Balance Sheet (id 2) opens with a blank base type when the express flag is
		' set.
		For Each cmb As ComboObj In cmbBaseType.Properties.Items
			If cmb.ID = mURD.BaseType Then
				cmbBaseType.SelectedItem = cmb
				Exit For
			End If
		Next
		' A BalSheetColumn value outside these three cases leaves the radio buttons in their
		' designer state.
		Select Case mURD.BalSheetColumn
			Case UserReportDefinition.BalanceSheetColumns.OneCol
				rdo1Column.Checked = True
			Case UserReportDefinition.BalanceSheetColumns.ThreeCol
				rdo3Column.Checked = True
			Case UserReportDefinition.BalanceSheetColumns.TwoCol
				rdo2Column.Checked = True
		End Select

		' The prior-owner combo is matched on ID in the same way as the base type, and no match
		' leaves it unselected.
		For Each cmb As ComboObj In cmbPriorOwner.Properties.Items
			If cmb.ID = mURD.PriorOwnerField Then
				cmbPriorOwner.SelectedItem = cmb
				Exit For
			End If
		Next

	End Sub

	''' <summary>
	''' Positions the visible child controls of a panel in the order set by the ReportOptionPosition
	''' list in its Tag. Entries that name a hidden or missing control are skipped, so hidden
	''' options leave no gap. Any exception, such as a Tag that does not hold that list type,
	''' silently stops the layout at that point.
	''' </summary>
	Private Sub arrangeExtraControls(p As Panel)
		Dim l As List(Of ReportOptionPosition)
		Try
			l = p.Tag
			' Sorting uses ReportOptionPosition's own comparison, so the order of the Add calls
			' does not decide the layout order.
			l.Sort()
			Dim lControls As New List(Of Control)
			For Each c As Control In p.Controls
				If c.Visible Then
					If Not lControls.Contains(c) Then lControls.Add(c)
				End If
			Next
			Dim ysp As Integer = 3
			Dim nWidth As Integer = 0
			Dim xsp As Integer
			For Each rop As ReportOptionPosition In l
				xsp = 3
				Dim c As Control = lControls.Find(Function(cntrl) cntrl.Name.Equals(rop.ControlName))
				If c IsNot Nothing Then
					' Each control's x is 3 + nWidth + Indent. When ReturnAfter is set, the next
					' control starts a new row at x 3 plus its indent, and y grows by 23, or by 33
					' when RequireMoreSpace is set. For example, the first control sits at (3,3),
					' and the next sits at (3,26) or at (3,36). Otherwise nWidth becomes this
					' control's right edge, so the next control sits 3 pixels to its right on the
					' same row.
					c.Location = New Point(xsp + nWidth + rop.Indent, ysp)
					If Not rop.ReturnAfter Then
						nWidth = c.Size.Width + c.Location.X
					Else
						nWidth = 0
					End If
					If rop.ReturnAfter Then ysp = ysp + IIf(Not rop.RequireMoreSpace, 23, 33)
				End If
			Next
		Catch ex As Exception
		End Try
	End Sub

	Private Sub SortOptions()
		Try
			Dim l As List(Of ReportOptionPosition)

			l = New List(Of ReportOptionPosition)
			' Names must exactly equal the Name of a child of the panel, because a name that
			' matches no child is ignored. Each list is laid out as soon as it is assigned to its
			' panel's Tag.
			l.Add(New ReportOptionPosition("chkUseCondensedCurrency", 0, 0, True, True))
			l.Add(New ReportOptionPosition("chkCurrentOwners", 1, 0, True, False))
			l.Add(New ReportOptionPosition("chkPriorOwners", 2, 0, True, False))
			l.Add(New ReportOptionPosition("chkIncludeVacant", 3, 0, True, False))
			l.Add(New ReportOptionPosition("chkShowPostingCodeSummary", 4, 0, True, False))
			l.Add(New ReportOptionPosition("chkHideZeroBal", 5, 0, True, False))
			Panel1.Tag = l
			arrangeExtraControls(Panel1)

			l = New List(Of ReportOptionPosition)
			l.Add(New ReportOptionPosition("chkIncludeRenters1", 0, 0, True, False))
			l.Add(New ReportOptionPosition("chkIncludeOtherContactTypes", 1, 0, True, False))
			l.Add(New ReportOptionPosition("chkIncludeTAccts", 2, 0, True, False))
			l.Add(New ReportOptionPosition("chkHomeownerOverride", 3, 0, True, False))
			Panel2.Tag = l
			arrangeExtraControls(Panel2)

			l = New List(Of ReportOptionPosition)
			l.Add(New ReportOptionPosition("pnlBalSheetColumns", 0, 0, True, False))
			l.Add(New ReportOptionPosition("pnlGroupBy", 1, 0, True, False))
			Panel3.Tag = l
			arrangeExtraControls(Panel3)
		Catch ex As Exception

		End Try
	End Sub

End Class
