' Handles the toolbar and menu commands of the architectural viewer grid: opening items for
' editing, deleting them, printing an architectural log, and changing the grid-line, auto-load and
' filter settings. Edit forms opened from the grid are held in mARFAList with their ItemUpdated
' and FormClosing events wired back here. A save in a held form copies its values into the
' matching grid row, and closing the form unhooks it and drops it from the list. Setting changes
' are written into the shared vs settings object and saved, and when auto-load is on they trigger
' a reload of the grid. Each handler runs inside a MethodTimeLogger using block under one logging
' category.
Imports ArcClasses
Imports Common_Objects
Imports DevExpress
Imports DevExpress.XtraGrid.Views.Grid

#Disable Warning IDE1006 ' Naming Styles
Partial Public Class frmDXArchitecturalViewer
	Inherits DevExpress.XtraEditors.XtraUserControl

	'For opening and closing frmArchitectural items from from frmDXArchitecturalViewer
	'Note: If load of frmArchitectural with no unit causes troubles...consider changing this back to one Private item (rather than a list)
	'If an Architectural form is being "held", add it to a collection used for updates, form closing etc

	Private Sub tsbEdit_Click(sender As Object, e As EventArgs) Handles tsbEdit.ItemClick
		Using MethodLogger = New LoggingService.MethodTimeLogger(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer", sender, e)

			Try
				' Only the first selected row is edited; with no selection the click does nothing.
				If gvMain.GetSelectedRows.Count > 0 Then
					Dim rr As DataRow = CType(gvMain.GetRow(gvMain.GetSelectedRows(0)), System.Data.DataRowView).Row
					Dim ar As ArchitecturalItem = New ArchitecturalItem(rr)
					Dim fa As New frmArchitectural(ar)
					' Passes the form's Unit, UnitAccountID, Group and Client to
					' GetHierarchyObjects along with the item, before the form is shown.
					GetHierarchyObjects(ar, fa.Unit, fa.UnitAccountID, fa.Group, fa.Client)

					NewFRMArc(fa)       'add it to the collection for updating

					' Registration happens before Show so that saves and closing from the form
					' reach this viewer; Show is modeless, so several edit forms can be open and
					' held at once.
					fa.Show()
				End If

			Catch ex As Exception
				Throw
			End Try
		End Using
	End Sub
	'Adds specified form to collection of "held" forms (for updates, etc)
	Private Sub NewFRMArc(fa As frmArchitectural)
		Using MethodLogger = New LoggingService.MethodTimeLogger(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer", fa)

			Try
				' The list is created on first use; ArcItemClosing also checks it for Nothing.
				If mARFAList Is Nothing Then
					mARFAList = New List(Of frmArchitectural)
				End If
				' Each handler added here is removed again in ArcItemClosing, so a closed form
				' stops calling back into this viewer.
				AddHandler fa.ItemUpdated, AddressOf ItemUpdatedHandler
				AddHandler fa.FormClosing, AddressOf ArcItemClosingHandler
				mARFAList.Add(fa)
			Catch ex As Exception
				Throw
			End Try
		End Using
	End Sub
	''' <summary>
	''' Receives the row that a held edit form raises through ItemUpdated and passes it on.
	''' </summary>
	Private Sub ItemUpdatedHandler(rr As DataRow)
		ItemUpdated(rr)
	End Sub
	Private Sub ArcItemClosingHandler(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
		ArcItemClosing(sender, e)
	End Sub
	''' <summary>
	''' Finds the grid row whose ArchitecturalID equals the updated row's and copies every column
	''' that exists in both tables, ignoring extra columns on either side. For example, if the
	''' form's row has Status and Notes but the grid table has only Status, only Status is copied.
	''' Errors are shown to the user rather than rethrown.
	''' </summary>
	Private Function ItemUpdated(rr As DataRow)
		Using MethodLogger = New LoggingService.MethodTimeLogger(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer", rr)

			Try
				Dim tb As DataTable = CType(gvMain.DataSource.table, DataTable)
				For Each r As DataRow In tb.Rows
					If r("ArchitecturalID") = rr("ArchitecturalID") Then
						For Each c As DataColumn In rr.Table.Columns
							If r.Table.Columns.Contains(c.ColumnName) Then
								r(c.ColumnName) = rr(c.ColumnName)
							End If
						Next
						' The grid refreshes once, after all columns are copied, and the search
						' stops at the first matching row.
						gvMain.RefreshData()
						Exit For
					End If
				Next
			Catch ex As Exception
				MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Update Failed")
			End Try
		End Using
	End Function
	''' <summary>
	''' Matches by reference against the held forms, so only the form that raised FormClosing is
	''' unhooked and removed.
	''' </summary>
	Private Function ArcItemClosing(fa As Object, e As EventArgs)
		Using MethodLogger = New LoggingService.MethodTimeLogger(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer", fa, e)

			Try
				If mARFAList IsNot Nothing Then
					For Each f As frmArchitectural In mARFAList
						If f Is fa Then
							RemoveHandler f.ItemUpdated, AddressOf ItemUpdatedHandler
							RemoveHandler f.FormClosing, AddressOf ArcItemClosingHandler
							mARFAList.Remove(f)
							' Leaving the loop right after Remove is required, because continuing
							' a For Each over a List after changing it would throw.
							Exit For
						End If
					Next
				End If
			Catch ex As Exception
				Throw
			End Try
		End Using
	End Function

	Private Sub tsbShowGridlines_Click(sender As Object, e As EventArgs) Handles tsbShowGridLines.ItemClick, ShowGridLinesToolStripMenuItem.ItemClick
		Using MethodLogger = New LoggingService.MethodTimeLogger(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer", sender, e)

			Try
				BarManager1.CloseMenus()
				' Both the toolbar button and the menu item raise this handler; the pressed link's
				' type decides how the item name is read, and the name tells which control was
				' clicked.
				Dim sLinkType As String = CType(sender, DevExpress.XtraBars.BarManager).PressedLink.GetType.Name
				Dim sName As String = ""

				If sLinkType = "BarButtonItemLink" Then
					sName = CType(CType(sender, DevExpress.XtraBars.BarManager).PressedLink, DevExpress.XtraBars.BarButtonItemLink).Item.Name
				ElseIf sLinkType = "BarCheckItemLink" Then
					sName = CType(CType(CType(sender, DevExpress.XtraBars.BarManager).PressedLink, DevExpress.XtraBars.BarCheckItemLink).Item, DevExpress.XtraBars.BarBaseButtonItem).Name
				End If

				' Copies the clicked control's state onto its twin so button and menu stay in
				' step; the button's Down state then drives the saved setting and the grid's
				' vertical lines.
				If sName = "tsbShowGridLines" Then
					ShowGridLinesToolStripMenuItem.Checked = tsbShowGridLines.Down
				Else
					If sName = "ShowGridLinesToolStripMenuItem" Then
						tsbShowGridLines.Down = ShowGridLinesToolStripMenuItem.Checked
					End If
				End If

				vs.ShowGrid = tsbShowGridLines.Down
				vs.Save()

				If tsbShowGridLines.Down Then
					gvMain.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.True
				Else
					gvMain.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False
				End If

			Catch ex As Exception
				Throw
			End Try
		End Using
	End Sub

	Private Sub ArchitecturalLogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsbArchitecturalLog.ItemClick, ArchitecturalLogToolStripMenuItem.ItemClick
		Using MethodLogger = New LoggingService.MethodTimeLogger(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer", sender, e)

			Try
				BarManager1.CloseMenus()
				' The log is produced only when fMain.uAdmin.fTV exists; otherwise the click does
				' nothing.
				If fMain.uAdmin.fTV IsNot Nothing Then
					If gvMain.RowCount = 0 Then
						MsgBox("There is nothing to print. Try adjusting filters and clicking the 'Reload' button to display data, then try printing again.", MsgBoxStyle.Exclamation, "Nothing To Print")
						Exit Sub
					End If
					' Copies the current unit, group, client and division IDs into fields, leaving
					' each one unchanged when the matching current object is Nothing.
					If gCore.CurrentUnit IsNot Nothing Then UnitID = gCore.CurrentUnit.UnitID
					If gCore.CurrentGroup IsNot Nothing Then GroupID = gCore.CurrentGroup.ID
					If gCore.CurrentClient IsNot Nothing Then ClientID = gCore.CurrentClient.ClientID
					If gCore.CurrentDivision IsNot Nothing Then DivisionID = gCore.CurrentDivision.DivisionID

					Using fViewerLogOptions As New frmViewerLogOptions(AlmeVo.Enums.ReportTypes.ArchitecturalLog)
					' Any dialog result other than Cancel goes ahead.
					If fViewerLogOptions.ShowDialog <> DialogResult.Cancel Then
						_ShowNonBoardOK = fViewerLogOptions.ShowNonBoardOK
						bwLog = New System.ComponentModel.BackgroundWorker()
						bwLog.WorkerSupportsCancellation = True
						bwLog.WorkerReportsProgress = True
						' The worker is started before the modal status form, which blocks here
						' until it closes; bLoadCancelled and mh are read only after that.
						bwLog.RunWorkerAsync()
						fStatus = New Common_Objects.frmStatus("Preparing Architectural Log.", True, True, False)
						fStatus.ShowDialog()
						fStatus.Dispose()
						If bLoadCancelled = False Then
							' The report viewer opens only when the run was not cancelled and mh
							' holds text.
							If Not (mh = "") Then
								ReportGenUtility.Functions.ShowReportViewer(New Reports.BasicHTMLReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), "Architectural Log", mh), False)
							End If
						End If
						' Reset so that a cancelled run does not suppress the next one.
						bLoadCancelled = False
					End If
					End Using
				End If

			Catch ex As Exception
				Throw
			End Try
		End Using
	End Sub

	Private Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles tsbDelete.ItemClick
		Using MethodLogger = New LoggingService.MethodTimeLogger(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer", sender, e)

			Try
				Dim s As String = ""

				' Nothing is deleted without a selection and a Yes answer.
				If gvMain.GetSelectedRows.Count > 0 Then
					If MsgBox("Are you sure you want to delete this architectural item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = vbYes Then
						Dim rr As DataRow = CType(gvMain.GetRow(gvMain.GetSelectedRows(0)), System.Data.DataRowView).Row

						Dim a As New ArchitecturalItem(rr)
						' The item is flagged as deleted and saved, then each of its standard
						' actions is flagged and saved the same way, all passing the same s.
						a.IsDeleted = True
						a.Save(s)

						For Each ac As ArcClasses.ArchitecturalAction In a.StandardActions
							ac.IsDeleted = True
							ac.Save(s)
						Next

						'Seems this just removes a record from the grid but doesn't reload, because it comes out of the dataset
						gvMain.DeleteRow(gvMain.GetSelectedRows(0))
					End If

				End If
			Catch ex As Exception
				Throw
			End Try
		End Using
	End Sub
	Private Sub AutoLoadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsbAutoLoad.ItemClick, AutoLoadToolStripMenuItem1.ItemClick, AutoLoadAtHomeLevelToolStripMenuItem.ItemClick
		Using MethodLogger = New LoggingService.MethodTimeLogger(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer", sender, e)

			Try
				BarManager1.CloseMenus()
				' Three controls raise this handler; as in the grid-lines handler, the pressed
				' link's type decides how the clicked item's name is read.
				Dim sLinkType As String = CType(sender, DevExpress.XtraBars.BarManager).PressedLink.GetType.Name
				Dim sName As String = ""
				If sLinkType = "BarButtonItemLink" Then
					sName = CType(CType(sender, DevExpress.XtraBars.BarManager).PressedLink, DevExpress.XtraBars.BarButtonItemLink).Item.Name
				ElseIf sLinkType = "BarCheckItemLink" Then
					sName = CType(CType(CType(sender, DevExpress.XtraBars.BarManager).PressedLink, DevExpress.XtraBars.BarCheckItemLink).Item, DevExpress.XtraBars.BarBaseButtonItem).Name
				End If

				If sName = "tsbAutoLoad" Then
					AutoLoadToolStripMenuItem1.Checked = tsbAutoLoad.Down
				Else
					If sName = "AutoLoadToolStripMenuItem1" Then
						tsbAutoLoad.Down = AutoLoadToolStripMenuItem1.Checked
					Else
						' The home-level item needs no syncing here; its checked state is read
						' below.
						If sName = "AutoLoadAtHomeLevelToolStripMenuItem" Then
						End If
					End If
				End If

				' Turning auto-load on enables and checks the home-level option, and turning it
				' off disables and unchecks it. For example, pressing tsbAutoLoad down sets the
				' menu check, vs.AutoLoad and vs.ExcludeHomeFromAutoLoad all to True.
				If sName = "tsbAutoLoad" Or sName = "AutoLoadToolStripMenuItem1" Then
					vs.AutoLoad = AutoLoadToolStripMenuItem1.Checked
					If vs.AutoLoad = True Then
						AutoLoadAtHomeLevelToolStripMenuItem.Enabled = True
						AutoLoadAtHomeLevelToolStripMenuItem.Checked = True
					Else
						AutoLoadAtHomeLevelToolStripMenuItem.Enabled = False
						AutoLoadAtHomeLevelToolStripMenuItem.Checked = False
					End If
					vs.ExcludeHomeFromAutoLoad = AutoLoadAtHomeLevelToolStripMenuItem.Checked
				Else
					vs.ExcludeHomeFromAutoLoad = AutoLoadAtHomeLevelToolStripMenuItem.Checked
				End If

				' Loads immediately when auto-load is on and bSuppressLoad is not set, then saves
				' the settings.
				If vs.AutoLoad = True And bSuppressLoad = False Then LoadArchitecturalItems(False)
				vs.Save()

			Catch ex As Exception
				Throw
			End Try
		End Using
	End Sub

	Private Sub DateRangeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsbDateFilter.ItemClick, DateRangeToolStripMenuItem.ItemClick
		Using MethodLogger = New LoggingService.MethodTimeLogger(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer", sender, e)

			Try
				Using fDates As New frmDateFilter(vs)
				' The reload hint is shown only when auto-load is off, since with auto-load on the
				' grid reloads itself after OK.
				fDates.lblReload.Visible = Not tsbAutoLoad.Down
				If fDates.ShowDialog() = DialogResult.OK Then

					' The chosen dates are copied into vs and saved only on OK.
					vs.DateOption = fDates.DateOption
					vs.DateFromOption = fDates.DateFromOption
					vs.DateStart = fDates.StartDate
					vs.DateEnd = fDates.EndDate
					vs.Save()
					If tsbAutoLoad.Down Then tsbReload.PerformClick()
				End If
				End Using
			Catch ex As Exception
				Throw
			End Try
		End Using
	End Sub

	Private Sub MiscellaneousToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsbMiscFilter.ItemClick, MiscellaneousToolStripMenuItem.ItemClick
		Using MethodLogger = New LoggingService.MethodTimeLogger(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer", sender, e)

			Try
				BarManager1.CloseMenus()
				Using uf As New frmArchFilter(vs)
				' As with the date filter, the reload hint shows only when auto-load is off, and
				' the new filter values are copied and saved only on OK.
				uf.lblReload.Visible = Not tsbAutoLoad.Down
				If uf.ShowDialog = DialogResult.OK Then
					vs.ArchProcessID = uf.ArchitecturalProcessID
					vs.ArchStages = uf.Stages
					vs.ArchStatusApproved = uf.chkApproved.Checked
					vs.ArchStatusOpen = uf.chkOpen.Checked
					vs.ArchStatusRejected = uf.chkRejected.Checked

					vs.Save()
					If tsbAutoLoad.Down Then tsbReload.PerformClick()
				End If
				End Using
			Catch ex As Exception
				Throw
			End Try
		End Using
	End Sub

	Private Sub ResetFiltersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetFiltersToolStripMenuItem.ItemClick
		Using MethodLogger = New LoggingService.MethodTimeLogger(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer", sender, e)

			Try
				BarManager1.CloseMenus()
				' Set datefield filter 
				vs.DateOption = ViewerSettings.DateOptions.All
				' set status filters
				vs.StatusAll = True
				' Restores the defaults: all dates, all statuses, InspectorID -1, category, item,
				' vendor and process IDs 0, no stages, and only open architectural items.
				vs.StatusAwaitingPrinting = False
				vs.StatusBypassed = False
				vs.InspectorID = -1
				vs.CategoryID = 0
				vs.ItemID = 0
				vs.VendorID = 0

				'Architectural
				vs.ArchProcessID = 0
				vs.ArchStages.Clear()
				vs.ArchStatusApproved = False
				vs.ArchStatusOpen = True
				vs.ArchStatusRejected = False

				vs.Save()   ' Save these settings as the home/default settings
				' When auto-load is on, the grid reloads at once with the reset filters.
				If tsbAutoLoad.Down Then tsbReload.PerformClick()

			Catch ex As Exception
				Throw
			End Try
		End Using
	End Sub

End Class
#Enable Warning IDE1006 ' Naming Styles
