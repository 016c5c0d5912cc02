' Handles the vendor form's toolbar, menu and context-menu commands: deleting the current vendor,
' saving through the embedded vendor control, printing a vendor list, toggling the search panel,
' exporting vendor IDs to Excel, opening related dialogs and closing. Every handler has the same
' frame: it logs entry, starts a stopwatch, closes any open bar menus, does its work, logs and
' rethrows any exception, and logs the elapsed time in Finally. The handlers share form state:
' mCurVendor, the arAllVendors and arActiveVendors lists, the tvMain tree, and bReload, which the
' save handler sets and the close handler turns into the dialog result.
Imports APClasses
Imports CommonObjects
Imports DevExpress.XtraBars
Imports Almevo
Imports ReportGenUtility
Imports SharedObjects

Partial Public Class frmDXMain
	Inherits DevExpress.XtraEditors.XtraForm

	''' <summary>
	''' Deletion runs in a fixed order: a usage check in the database, a refusal if the vendor is in
	''' use, a user confirmation, the delete itself, then removal from both in-memory lists and the
	''' tree, and finally an event raise.
	''' </summary>
	Private Sub tsbDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbDelete.ItemClick, mnuDelete.ItemClick, cmnuDelete.ItemClick
		LoggingService.MethodTimeLogger.Enter( _
				System.Reflection.MethodBase.GetCurrentMethod, _
				"AP.Manage Vendors", _
				New Object() {sender, e}, _
				False)

		Dim l_StopWatch = Stopwatch.StartNew()

		Try
			BarManager1.CloseMenus()

			Dim sSql As String = ""
			Dim sRetMsg As String
			Dim lRetCount As Integer

			' Exit Sub inside the Try still runs the Finally block, so the elapsed time is logged
			' even when nothing is deleted.
			If mCurVendor Is Nothing Then Exit Sub

			sRetMsg = ""
			lRetCount = 0
			' The vendor ID is converted by iNull and concatenated straight into the EXEC text as
			' the procedure's only argument.
			sSql = "EXEC [CheckVendorUsage] " & xNullFunctions.iNull(mCurVendor.VendorID, 1)
			' The call returns False on failure and hands back the count and any error text
			' through lRetCount and sRetMsg.
			If Not DT.SelectScalarInteger(sSql, lRetCount, sRetMsg) Then
				MsgBox(sRetMsg, Microsoft.VisualBasic.MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
				Exit Sub
			End If

			' Any positive usage count blocks the delete outright; the user is pointed to voiding
			' or merging instead.
			If lRetCount > 0 Then
				MsgBox("This vendor has invoices and or payments associated with it, it cannot be deleted until those items are voided.  You may instead choose to merge this vendor with another.", Microsoft.VisualBasic.MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
				Exit Sub
			End If

			'Ask Permission
			If MsgBox("Are you sure you want to delete this vendor?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then

				'Delete the record
				mCurVendor.Delete(sRetMsg)
				' Delete reports failure only through a non-empty sRetMsg; on failure the lists,
				' the current vendor and the tree are left as they were.
				If sRetMsg <> "" Then
					MsgBox(sRetMsg, Microsoft.VisualBasic.MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
					Exit Sub
				End If

				' The vendor is removed from both lists; List.Remove returns False rather than
				' throwing when the item is absent, so an inactive vendor missing from
				' arActiveVendors is handled.
				arAllVendors.Remove(mCurVendor)
				arActiveVendors.Remove(mCurVendor)

				mCurVendor = Nothing

				'Remove the node
				Dim cur As DevExpress.XtraTreeList.Nodes.TreeListNode = tvMain.FocusedNode
				' A child node is removed directly, and its parent group is removed too once it
				' has no children left; a top-level node is dropped by refreshing the tree's data
				' source instead.
				If cur.ParentNode IsNot Nothing Then
					Dim parent As DevExpress.XtraTreeList.Nodes.TreeListNode = cur.ParentNode
					cur.ParentNode.Nodes.Remove(cur)
					If parent.Nodes.Count = 0 Then
						tvMain.Nodes.Remove(parent)
					End If
				Else
					tvMain.RefreshDataSource()
				End If

				' Raised only after the lists and tree are updated, so handlers see the vendor
				' already gone.
				EventFactory.Factory.RaiseAddedNewVendorEvent()

			End If

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault( _
			System.Reflection.MethodBase.GetCurrentMethod, ex)
			Throw

		Finally
			l_StopWatch.Stop()

			LoggingService.MethodTimeLogger.Log( _
			System.Reflection.MethodBase.GetCurrentMethod, _
			l_StopWatch.ElapsedMilliseconds, "AP.Manage Vendors")
		End Try
	End Sub

	''' <summary>
	''' Saving is delegated to the embedded vendor control's own Save button; bReload is set whether
	''' or not that save succeeds, so a later close returns OK.
	''' </summary>
	Private Sub tsbSave_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbSave.ItemClick, mnuSave.ItemClick, cmnuSave.ItemClick
		LoggingService.MethodTimeLogger.Enter( _
				System.Reflection.MethodBase.GetCurrentMethod, _
				"AP.Manage Vendors", _
				New Object() {sender, e}, _
				False)

		Dim l_StopWatch = Stopwatch.StartNew()

		Try
			BarManager1.CloseMenus()

			uVend.btnSave.PerformClick()

			'May need a update list on save event.
			bReload = True

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault( _
			System.Reflection.MethodBase.GetCurrentMethod, ex)
			Throw

		Finally
			l_StopWatch.Stop()

			LoggingService.MethodTimeLogger.Log( _
			System.Reflection.MethodBase.GetCurrentMethod, _
			l_StopWatch.ElapsedMilliseconds, "AP.Manage Vendors")
		End Try
	End Sub

	''' <summary>
	''' Builds a pipe-delimited text page with five columns (company, address, contact, phone,
	''' email) and hands it to the vendor list report. For example, company "Acme", location "East",
	''' Address1 "1 Main", unit "2" gives the first line "Acme - East|1 Main,
	''' 2|contact|phone|email". Further address lines go in column two with three empty trailing
	''' columns.
	''' </summary>
	Private Sub tsbPrint_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbPrint.ItemClick, mnuPrintVendorList.ItemClick, cmnuPrintVendorList.ItemClick
		LoggingService.MethodTimeLogger.Enter( _
				System.Reflection.MethodBase.GetCurrentMethod, _
				"AP.Manage Vendors", _
				New Object() {sender, e}, _
				False)

		Dim l_StopWatch = Stopwatch.StartNew()

		Try
			BarManager1.CloseMenus()

			Dim sArr As String() = Nothing
			Dim lLen As Integer = 0

			Dim aPage As New ArrayList

			Dim vAr As List(Of Vendor)
			' The printed list follows the same inactive-vendor setting as the tree.
			If mShowInactiveNodes = True Then
				vAr = arAllVendors
			Else
				vAr = arActiveVendors
			End If

			' With no vendors, no report is built or shown.
			If vAr.Count > 0 Then
				' ReDim sArr(1) makes two slots: the document title and the column header line.
				ReDim sArr(1)
				sArr(0) = pd.DocumentName
				lLen += sArr(0).Length + 2

				sArr(1) = "Company Name|Address|Primary Contact|Phone|Email"
				lLen = sArr(1).Length + 2

				For I As Integer = 0 To vAr.Count - 1

					Dim cV As Vendor
					cV = vAr.Item(I)

					' ReDim Preserve to index sArr.Length grows the array by one; for example, a
					' length of 2 becomes indices 0 to 2, and the new line is written at index 2.
					ReDim Preserve sArr(0 To sArr.Length)
					sArr(sArr.Length - 1) = cV.CompanyName & IIf(cV.Location <> "", " - " & cV.Location, "") & "|" & cV.Address.Address1 & IIf(cV.Address.UnitNumber <> "", ", " & cV.Address.UnitNumber, "") & "|" & cV.PrimaryContactName & "|" & cV.Phone & "|" & cV.Email
					lLen += sArr(sArr.Length - 1).Length + 2

					If cV.Address.Address2 <> "" Then
						ReDim Preserve sArr(0 To sArr.Length)
						sArr(sArr.Length - 1) = "|" & cV.Address.Address2 & "|||"
						lLen += sArr(sArr.Length - 1).Length + 2
					End If

					' One line is emitted if any of city, state or zip is present; "Reno", "NV",
					' "89501" becomes "|Reno, NV  89501|||".
					If cV.Address.City <> "" Or cV.Address.State <> "" Or cV.Address.Zip <> "" Then
						ReDim Preserve sArr(0 To sArr.Length)
						sArr(sArr.Length - 1) = "|" & cV.Address.City & IIf(cV.Address.State <> "", ", " & cV.Address.State, "") & IIf(cV.Address.Zip <> "", "  " & cV.Address.Zip, "") & "|||"
						lLen += sArr(sArr.Length - 1).Length + 2
					End If

					' The country line is omitted when the country is blank or is one of the three
					' listed United States spellings.
					If cV.Address.Country <> "" And cV.Address.Country <> "US" And cV.Address.Country <> "USA" And cV.Address.Country <> "United States" Then
						ReDim Preserve sArr(0 To sArr.Length)
						sArr(sArr.Length - 1) = "|" & cV.Address.Country & "|||"
						lLen += sArr(sArr.Length - 1).Length + 2
					End If

					' A lone "|" line follows each vendor as a separator in the report.
					ReDim Preserve sArr(0 To sArr.Length)
					sArr(sArr.Length - 1) = "|"
					lLen += sArr(sArr.Length - 1).Length + 2
				Next

				For I As Integer = 0 To sArr.Length - 1
					aPage.Add(sArr(I))
				Next

				Dim sReportName As String = ""

				' The report gets connection parameters from DT and the current user, plus the
				' ArrayList of lines built above.
				Dim reVendList As New Reports.VendorListReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), aPage)
				reVendList.RunReport(sReportName)

				ReportGenUtility.Functions.ShowReportViewer(reVendList, False)
			End If

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault( _
			System.Reflection.MethodBase.GetCurrentMethod, ex)
			Throw

		Finally
			l_StopWatch.Stop()

			LoggingService.MethodTimeLogger.Log( _
			System.Reflection.MethodBase.GetCurrentMethod, _
			l_StopWatch.ElapsedMilliseconds, "AP.Manage Vendors")
		End Try
	End Sub

	''' <summary>
	''' Checking the button opens the search panel to pnlSearchHeight, grows the form unless the
	''' form is still loading, reloads the data and grid, and clears filters. Unchecking collapses
	''' the panel and always shrinks the form. The checked state is stored in fSettings.ShowSearch.
	''' </summary>
	Private Sub tsbSearch_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles tsbSearch.CheckedChanged
		LoggingService.MethodTimeLogger.Enter( _
				System.Reflection.MethodBase.GetCurrentMethod, _
				"AP.Manage Vendors", _
				New Object() {sender, e}, _
				False)

		Dim l_StopWatch = Stopwatch.StartNew()

		Try
			BarManager1.CloseMenus()

			If tsbSearch.Checked = True Then
				pnlSearch.Height = pnlSearchHeight
				If bIsLoading = False Then Me.Height = Me.Height + pnlSearchHeight

				ConfigureSearchArea()
				LoadData()

				LoadDataGrid()

				'Reset ClearFilters
				bSuspendSearch = True
				' bSuspendSearch is True only while ClearFilters runs and is reset right after it.
				ClearFilters()
				bSuspendSearch = False
			Else
				pnlSearch.Height = 0
				Me.Height = Me.Height - pnlSearchHeight

			End If

			fSettings.ShowSearch = tsbSearch.Checked

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault( _
			System.Reflection.MethodBase.GetCurrentMethod, ex)
			Throw

		Finally
			l_StopWatch.Stop()

			LoggingService.MethodTimeLogger.Log( _
			System.Reflection.MethodBase.GetCurrentMethod, _
			l_StopWatch.ElapsedMilliseconds, "AP.Manage Vendors")
		End Try
	End Sub

	Private Sub mnuToXML_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuToXML.ItemClick, cmnuToXML.ItemClick
		LoggingService.MethodTimeLogger.Enter( _
						System.Reflection.MethodBase.GetCurrentMethod, _
						"AP.Manage Vendors", _
						New Object() {sender, e}, _
						False)

		Dim l_StopWatch = Stopwatch.StartNew()

		Try
			BarManager1.CloseMenus()
			' The dialog is shown modally and its result is not inspected.
			Dim frm As New frmSelectVendors
			frm.ShowDialog()

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault( _
			System.Reflection.MethodBase.GetCurrentMethod, ex)
			Throw

		Finally
			l_StopWatch.Stop()

			LoggingService.MethodTimeLogger.Log( _
			System.Reflection.MethodBase.GetCurrentMethod, _
			l_StopWatch.ElapsedMilliseconds, "AP.Manage Vendors")
		End Try
	End Sub


	''' <summary>
	''' Exports every vendor not flagged as deleted, ordered by company and location, into a new
	''' Excel workbook through COM interop. Nothing happens if the query fails or returns no rows.
	''' </summary>
	Private Sub mnuVendorListIDToExcel_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuVendorIDListToExcel.ItemClick, cmnuVendorIDListToExcel.ItemClick
		LoggingService.MethodTimeLogger.Enter( _
				System.Reflection.MethodBase.GetCurrentMethod, _
				"AP.Manage Vendors", _
				New Object() {sender, e}, _
				False)

		Dim l_StopWatch = Stopwatch.StartNew()

		Try
			BarManager1.CloseMenus()

			Dim sSql As String = ""
			Dim dsVendor As New DataSet
			Dim sResponseText As String = ""

			sSql = "SELECT VendorID, VendorCode, CompanyName, Location FROM Vendors WHERE IsDeleted = 0 ORDER BY CompanyName, Location"

			If DT.SelectFill(sSql, "V", dsVendor, sResponseText) AndAlso dsVendor.Tables("V") IsNot Nothing AndAlso dsVendor.Tables("V").Rows.Count > 0 Then
				'Capture the report to Excel
				Dim xlApp As New Microsoft.Office.Interop.Excel.Application
				' Row 1 holds the headers, so data starts at row 2.
				Dim nRow As Integer = 2

				Dim xlWkSht As Microsoft.Office.Interop.Excel.Worksheet

				' Suppresses Excel's own prompts for this instance.
				xlApp.DisplayAlerts = False

				xlWkSht = xlApp.Workbooks.Add.Worksheets.Item(1)

				xlWkSht.UsedRange.EntireColumn.AutoFit()

				With xlWkSht
					.Cells(1, 1).FormulaR1C1 = "VendorID"
					.Cells(1, 2).FormulaR1C1 = "Code"
					.Cells(1, 3).FormulaR1C1 = "Vendor"
					.Cells(1, 4).FormulaR1C1 = "Location"

					Dim dr As DataRow
					For Each dr In dsVendor.Tables("V").Rows
						' Values pass through iNull and sNull, so database nulls are converted
						' before they are written to cells.
						.Cells(nRow, 1).FormulaR1C1 = xNullFunctions.iNull(dr.Item("VendorID"))
						.Cells(nRow, 2).FormulaR1C1 = xNullFunctions.sNull(dr.Item("VendorCode"))
						.Cells(nRow, 3).FormulaR1C1 = xNullFunctions.sNull(dr.Item("CompanyName"))
						.Cells(nRow, 4).FormulaR1C1 = xNullFunctions.sNull(dr.Item("Location"))
						nRow = nRow + 1
					Next dr

				End With

				' Formatting is applied after the data so AutoFit sizes columns A to D to their
				' content; the ID column is centered and the header gets bold text with a thin
				' bottom border.
				xlWkSht.Columns("A:D").AutoFit
				xlWkSht.Columns("A:A").HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
				xlWkSht.Range("A1:D1").Font.Bold = True
				xlWkSht.Range("A1:D1").Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle =
				Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
				xlWkSht.Range("A1:D1").Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).Weight =
				Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin

				xlApp.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlNormal
				' The workbook is left unsaved and the Excel window visible, so the user controls
				' saving and closing.
				xlApp.Visible = True
			End If

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault( _
			System.Reflection.MethodBase.GetCurrentMethod, ex)
			Throw

		Finally
			l_StopWatch.Stop()

			LoggingService.MethodTimeLogger.Log( _
			System.Reflection.MethodBase.GetCurrentMethod, _
			l_StopWatch.ElapsedMilliseconds, "AP.Manage Vendors")
		End Try
	End Sub

	Private Sub mnuPrintSelectedVendor_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuPrintSelectedVendor.ItemClick, cmnuPrintSelectedVendor.ItemClick
		LoggingService.MethodTimeLogger.Enter( _
				System.Reflection.MethodBase.GetCurrentMethod, _
				"AP.Manage Vendors", _
				New Object() {sender, e}, _
				False)

		Dim l_StopWatch = Stopwatch.StartNew()

		Try
			BarManager1.CloseMenus()
			SharedObjects.Globals.FeatureComingSoon()
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault( _
			System.Reflection.MethodBase.GetCurrentMethod, ex)
			Throw

		Finally
			l_StopWatch.Stop()

			LoggingService.MethodTimeLogger.Log( _
			System.Reflection.MethodBase.GetCurrentMethod, _
			l_StopWatch.ElapsedMilliseconds, "AP.Manage Vendors")
		End Try
	End Sub

	''' <summary>
	''' The dialog result tells the caller whether a save happened: OK if bReload was set, otherwise
	''' Cancel.
	''' </summary>
	Private Sub mnuClose_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuClose.ItemClick
		LoggingService.MethodTimeLogger.Enter( _
						System.Reflection.MethodBase.GetCurrentMethod, _
						"AP.Manage Vendors", _
						New Object() {sender, e}, _
						False)

		Dim l_StopWatch = Stopwatch.StartNew()

		Try
			BarManager1.CloseMenus()

			If bReload = True Then
				Me.DialogResult = DialogResult.OK
			Else
				Me.DialogResult = DialogResult.Cancel
			End If

			Me.Close()

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault( _
			System.Reflection.MethodBase.GetCurrentMethod, ex)
			Throw

		Finally
			l_StopWatch.Stop()

			LoggingService.MethodTimeLogger.Log( _
			System.Reflection.MethodBase.GetCurrentMethod, _
			l_StopWatch.ElapsedMilliseconds, "AP.Manage Vendors")
		End Try
	End Sub

	''' <summary>
	''' Needs both a focused tree node and a current vendor. The options dialog gets the vendor ID,
	''' the Vendor object type, and a display name of "Company - Location", or the company alone
	''' when the location is blank.
	''' </summary>
	Private Sub cmnuPrintVendorPaymentInvoiceReport_ItemClick(sender As Object, e As ItemClickEventArgs) Handles cmnuPrintVendorPaymentInvoiceReport.ItemClick
		LoggingService.MethodTimeLogger.Enter( _
				System.Reflection.MethodBase.GetCurrentMethod, _
				"AP.Manage Vendors", _
				New Object() {sender, e}, _
				False)

		Dim l_StopWatch = Stopwatch.StartNew()

		Try
			BarManager1.CloseMenus()

			If tvMain.FocusedNode Is Nothing Then Exit Sub
			If mCurVendor Is Nothing Then Exit Sub

			Dim f As New frmSelectInvoicesOptions(mCurVendor.VendorID, AlmeVo.Enums.ObjectTypes.Vendor, mCurVendor.CompanyName & IIf(mCurVendor.Location <> "", " - " & mCurVendor.Location, ""))
			f.ShowDialog()

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault( _
			System.Reflection.MethodBase.GetCurrentMethod, ex)
			Throw

		Finally
			l_StopWatch.Stop()

			LoggingService.MethodTimeLogger.Log( _
			System.Reflection.MethodBase.GetCurrentMethod, _
			l_StopWatch.ElapsedMilliseconds, "AP.Manage Vendors")
		End Try
	End Sub

End Class
