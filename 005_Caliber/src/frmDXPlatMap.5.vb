' Partial class for a plat map user control. It changes the toggle state and mode, and each change
' swaps a toolbar glyph and redraws the plat image. It also opens violation and maintenance forms
' from menu clicks, prints the shown plat image through Excel print preview, and redraws after a
' violation or maintenance item is saved. Most methods share one wrapper: an Enter log, a
' stopwatch, a Fault log and rethrow on error, and an elapsed-time Log in Finally. Each wrapper
' looks its method up by reflection with parameter types, so the type arrays must match the
' signature.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Layout
Imports AlmeVo
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports DX = DevExpress.XtraEditors

Partial Public Class frmDXPlatMap
	Inherits DX.XtraUserControl

#Region " Variable Declarations "

	'Ad hoc maintenance stuff.

#End Region

	''' <summary>
	''' Stores the new toggle state, shows its indicator glyph and redraws the plat. The enum value
	''' is used directly as the index into imgIndicators, so the enum order must match the image
	''' list order.
	''' </summary>
	Public Sub ChangeToggleState(ts As Enums.ToggleStates)
		' The Type array passed to GetMethod must list this method's parameter types; if the
		' signature changes and the array does not, GetMethod finds no match.
		LoggingService.MethodTimeLogger.Enter(GetType(frmDXPlatMap).GetMethod("ChangeToggleState", New Type() {GetType(Enums.ToggleStates)}), "Dashboard Toolboxes.Plat Map", New Object() {ts}, False)
		Dim w As Stopwatch = Stopwatch.StartNew()

		Try


			mToggleState = ts
			' The glyph is picked by mToggleState's numeric value, so a value past the last image
			' fails here before the redraw.
			tsbIndicator.Glyph = imgIndicators.Images(mToggleState)
			' The redraw comes after the field is set, so ReloadPlatImage sees the new state.
			ReloadPlatImage(False)

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(frmDXPlatMap).GetMethod("ChangeToggleState", New Type() {GetType(Enums.ToggleStates)}), ex)
			Throw
		Finally
			w.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(frmDXPlatMap).GetMethod("ChangeToggleState", New Type() {GetType(Enums.ToggleStates)}), w.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
		End Try
	End Sub
	''' <summary>
	''' Works like ChangeToggleState but for the plat map mode: it sets mMode, uses the enum value
	''' as an index into imgModes, then redraws.
	''' </summary>
	Public Sub ChangeToggleMode(tm As Enums.PlatMapModes)
		LoggingService.MethodTimeLogger.Enter(GetType(frmDXPlatMap).GetMethod("ChangeToggleMode", New Type() {GetType(Enums.PlatMapModes)}), "Dashboard Toolboxes.Plat Map", New Object() {tm}, False)
		Dim w As Stopwatch = Stopwatch.StartNew()

		Try


			mMode = tm
			tsbMode.Glyph = imgModes.Images(mMode)
			ReloadPlatImage(False)


		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(frmDXPlatMap).GetMethod("ChangeToggleMode", New Type() {GetType(Enums.PlatMapModes)}), ex)
			Throw
		Finally
			w.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(frmDXPlatMap).GetMethod("ChangeToggleMode", New Type() {GetType(Enums.PlatMapModes)}), w.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
		End Try
	End Sub

	''' <summary>
	''' Runs the GetUnitAccountFromUnitID procedure and builds a UnitAccount from the first returned
	''' row. It returns Nothing when the procedure returns no rows, and it throws when SelectFill
	''' reports an error message.
	''' </summary>
	Private Function GetUnitAccountFromUnitID(unitID As Integer) As Common_Objects.UnitAccount
		LoggingService.MethodTimeLogger.Enter(GetType(frmDXPlatMap).GetMethod("GetUnitAccountFromUnitID", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), "Dashboard Toolboxes.Plat Map", New Object() {unitID}, False)
		Dim w As Stopwatch = Stopwatch.StartNew()

		Try
			' The default result is Nothing, so an empty "UA" table yields Nothing rather than an
			' error; NewViolationToolStripMenuItem_Click relies on this to detect a missing owner
			' account.
			GetUnitAccountFromUnitID = Nothing

			Dim data As New DataSet
			Dim erMsg As String = ""
			Dim ecmd As String = ""

			' The unit ID is built into the command text through xNullFunctions.iNull rather than
			' passed as a parameter.
			ecmd = "EXEC GetUnitAccountFromUnitID " & xNullFunctions.iNull(unitID, 1, True)
			DT.SelectFill(ecmd, "UA", data, erMsg)
			' SelectFill reports failure through erMsg instead of throwing, so this line turns a
			' non-empty message into an exception for the wrapper to log and rethrow.
			If Not String.IsNullOrEmpty(erMsg) Then Throw New Exception(erMsg)

			' Only the first row is used; any further rows are ignored because of the Exit For.
			For Each dr As DataRow In data.Tables("UA").Rows
				GetUnitAccountFromUnitID = New Common_Objects.UnitAccount(dr, False)
				Exit For
			Next
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(frmDXPlatMap).GetMethod("GetUnitAccountFromUnitID", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), ex)
			Throw
		Finally
			w.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(frmDXPlatMap).GetMethod("GetUnitAccountFromUnitID", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), w.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
		End Try
	End Function

	''' <summary>
	''' Clears bMouseIsDown when a mouse button is released over pbPlat.
	''' </summary>
	Private Sub pbPlat_MouseUp(sender As Object, e As Windows.Forms.MouseEventArgs) Handles pbPlat.MouseUp
		LoggingService.MethodTimeLogger.Enter(GetType(frmDXPlatMap).GetMethod("pbPlat_MouseUp", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(Windows.Forms.MouseEventArgs)}, Nothing), "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
		Dim w As Stopwatch = Stopwatch.StartNew()

		Try
			bMouseIsDown = False
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(frmDXPlatMap).GetMethod("pbPlat_MouseUp", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(Windows.Forms.MouseEventArgs)}, Nothing), ex)
			Throw
		Finally
			w.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(frmDXPlatMap).GetMethod("pbPlat_MouseUp", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(Windows.Forms.MouseEventArgs)}, Nothing), w.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
		End Try
	End Sub


#Region " Printing "

	''' <summary>
	''' Saves the image shown in pbPlat as Plat.jpg under gUserSettingsPath and passes that path and
	''' the pixel size to PrintPlat. It deletes the file afterwards. It returns False with erMsg set
	''' on any failure, because the inner Catch handles everything before the outer wrapper would.
	''' </summary>
	Private Function PrintPlatImage(ByRef erMsg As String) As Boolean
		LoggingService.MethodTimeLogger.Enter(GetType(frmDXPlatMap).GetMethod("PrintPlatImage", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType()}, Nothing), "Dashboard Toolboxes.Plat Map", New Object() {erMsg}, False)
		Dim w As Stopwatch = Stopwatch.StartNew()

		Try
			Try
				Dim filePath As String = gUserSettingsPath & "Plat.jpg"

				' If pbPlat has no image, img is Nothing and the next line throws; the inner Catch
				' turns that into a False result with the exception message.
				Dim img As Bitmap = pbPlat.Image
				Dim imgHeight As Integer = img.Height
				Dim imgWidth As Integer = img.Width

				' Any earlier Plat.jpg is deleted before saving. A file left behind when PrintPlat
				' returns False is removed on the next call.
				If IO.File.Exists(filePath) = True Then IO.File.Delete(filePath)
				img.Save(filePath, System.Drawing.Imaging.ImageFormat.Jpeg)

				' When PrintPlat fails, the method returns at once and the JPEG stays on disk;
				' erMsg already holds PrintPlat's message.
				If PrintPlat(filePath, imgWidth, imgHeight, erMsg) = False Then
					Return False
				End If

				If IO.File.Exists(filePath) = True Then IO.File.Delete(filePath)
			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try

			Return True
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(frmDXPlatMap).GetMethod("PrintPlatImage", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType()}, Nothing), ex)
			Throw
		Finally
			w.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(frmDXPlatMap).GetMethod("PrintPlatImage", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType()}, Nothing), w.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
		End Try
	End Function

	''' <summary>
	''' Starts a new Excel instance and embeds the image in the first sheet of a new workbook at the
	''' given size. It sets the page to print that image alone on one centred page, then shows Excel
	''' with a print preview. Errors come back as False with erMsg set.
	''' </summary>
	Public Function PrintPlat(ByVal sFileName As String, ByVal iWid As Integer, ByVal iHght As Integer, ByRef erMsg As String) As Boolean
		LoggingService.MethodTimeLogger.Enter(GetType(frmDXPlatMap).GetMethod("PrintPlat", New Type() {GetType(String), GetType(Integer), GetType(Integer), GetType(String).MakeByRefType()}), "Dashboard Toolboxes.Plat Map", New Object() {sFileName, iWid, iHght, erMsg}, False)
		Dim w As Stopwatch = Stopwatch.StartNew()

		Try
			Try
				Dim excApp As Excel.Application = New Excel.Application

				Dim excBook As Excel.Workbook = excApp.Workbooks.Add
				Dim excSheet As Excel.Worksheet = excBook.Worksheets(1)
				' Turning off alerts stops Excel prompts from interrupting the automation.
				excApp.DisplayAlerts = False

				' LinkToFile False with SaveWithDocument True embeds a copy of the picture, so
				' PrintPlatImage can delete the JPEG afterwards. The pixel width and height are
				' passed as the shape's size at the sheet's top-left corner.
				excSheet.Shapes.AddPicture(sFileName, MsoTriState.msoFalse, MsoTriState.msoTrue, 0, 0, iWid, iHght)

				' ActiveSheet is the first sheet of the workbook just added, so these settings
				' apply to the sheet that holds the picture.
				With excApp.ActiveSheet.PageSetup
					.LeftHeader = ""
					.CenterHeader = ""
					.RightHeader = ""
					.LeftFooter = ""
					.CenterFooter = ""
					.RightFooter = ""
					.PrintQuality = 600      'dpi
					.CenterHorizontally = True
					.CenterVertically = True
					' Portrait only when the image is strictly taller than wide. For example,
					' 600x800 gives portrait, while 800x600 and a square 700x700 both give
					' landscape.
					If iWid < iHght Then
						.Orientation = Excel.XlPageOrientation.xlPortrait
					Else
						.Orientation = Excel.XlPageOrientation.xlLandscape
					End If
					.Draft = False
					.BlackAndWhite = False
					.Zoom = False                   ' Must always set to FALSE to change the FitToPageTall property
					' Together with Zoom False, these settings scale the printout to exactly one
					' page in each direction.
					.FitToPagesWide = 1
					.FitToPagesTall = 1

					' Even-page and first-page headers and footers are separate objects, so they
					' are cleared as well. That keeps the page blank if those layouts are turned
					' on.
					.EvenPage.LeftHeader.Text = ""
					.EvenPage.CenterHeader.Text = ""
					.EvenPage.RightHeader.Text = ""
					.EvenPage.LeftFooter.Text = ""
					.EvenPage.CenterFooter.Text = ""
					.EvenPage.RightFooter.Text = ""
					.FirstPage.LeftHeader.Text = ""
					.FirstPage.CenterHeader.Text = ""
					.FirstPage.RightHeader.Text = ""
					.FirstPage.LeftFooter.Text = ""
					.FirstPage.CenterFooter.Text = ""
					.FirstPage.RightFooter.Text = ""

				End With

				' Excel is made visible so the user can see and use the print preview window.
				excApp.Visible = True

				excApp.ActiveWindow.SelectedSheets.PrintPreview()

				' Excel is not quit here; the workbook stays open in the visible instance after
				' the preview.
				releaseObject(excApp)
			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try

			Return True
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(frmDXPlatMap).GetMethod("PrintPlat", New Type() {GetType(String), GetType(Integer), GetType(Integer), GetType(String).MakeByRefType()}), ex)
			Throw
		Finally
			w.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(frmDXPlatMap).GetMethod("PrintPlat", New Type() {GetType(String), GetType(Integer), GetType(Integer), GetType(String).MakeByRefType()}), w.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
		End Try
	End Function

#End Region

	''' <summary>
	''' A saved violation or maintenance item redraws the plat map with it.
	''' </summary>
	Private Sub OnViolationSaved(ByVal ar As ArrayList)
		' The ArrayList argument is ignored; both saved-item handlers share one refresh routine.
		ViolationOrMaintenanceSaved()
	End Sub

	''' <summary>
	''' Same as OnViolationSaved: the argument is unused and the refresh is shared.
	''' </summary>
	Private Sub OnMaintenanceSaved(ByVal ar As ArrayList)
		ViolationOrMaintenanceSaved()
	End Sub

	''' <summary>
	''' Reloads the current group's indicators and ad hoc problems, then redraws, so a newly saved
	''' violation or maintenance item appears on the map. Failures in these steps are swallowed
	''' rather than logged.
	''' </summary>
	Private Sub ViolationOrMaintenanceSaved()
		LoggingService.MethodTimeLogger.Enter(GetType(frmDXPlatMap).GetMethod("ViolationOrMaintenanceSaved", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Dashboard Toolboxes.Plat Map", False)
		Dim w As Stopwatch = Stopwatch.StartNew()

		Try


			Try
				' With no plat bitmap there is nothing to redraw. Exit Sub still runs the Finally,
				' so the timing is logged.
				If platBMP Is Nothing Then Exit Sub
				' Group data is reloaded before ReloadPlatImage so the redraw uses the updated
				' indicators and problems.
				gCore.CurrentGroup.ReloadIndicators()
				gCore.CurrentGroup.LoadAdHocProblems()
				ReloadPlatImage(False)
			Catch ex As Exception
				' group object may have changed. 
			End Try


		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(frmDXPlatMap).GetMethod("ViolationOrMaintenanceSaved", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
			Throw
		Finally
			w.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(frmDXPlatMap).GetMethod("ViolationOrMaintenanceSaved", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), w.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
		End Try
	End Sub

	''' <summary>
	''' A violation needs an account for the current unit. The violation form opens modelessly only
	''' when GetUnitAccountFromUnitID finds one; otherwise the user is told to create an owner
	''' account first.
	''' </summary>
	Private Sub NewViolationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewViolationToolStripMenuItem.Click
		LoggingService.MethodTimeLogger.Enter(GetType(frmDXPlatMap).GetMethod("NewViolationToolStripMenuItem_Click", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
		Dim w As Stopwatch = Stopwatch.StartNew()

		Try
			Dim vFrm As New frmViolation
			Dim uac As Common_Objects.UnitAccount = Nothing

			vFrm.Unit = gCore.CurrentUnit
			' If gCore.CurrentUnit is Nothing, this throws; the wrapper logs the error and
			' rethrows it.
			uac = GetUnitAccountFromUnitID(gCore.CurrentUnit.UnitID)

			If uac IsNot Nothing Then
				vFrm.UnitAccountID = uac.ID
				vFrm.Group = gCore.CurrentGroup
				vFrm.Client = gCore.CurrentClient
				vFrm.Show()
				' Exit Sub skips the missing-account message below, and the Finally still logs the
				' timing.
				Exit Sub
			End If
			MsgBox("There is a problem trying to create a new violation for this unit.  The problem is the unit has no current owner account.  There must be a current owner account before violations can be created. Please create an owner account and then try again.", MsgBoxStyle.Exclamation, "Missing Owner Account")

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(frmDXPlatMap).GetMethod("NewViolationToolStripMenuItem_Click", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
			Throw
		Finally
			w.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(frmDXPlatMap).GetMethod("NewViolationToolStripMenuItem_Click", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), w.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
		End Try
	End Sub

	''' <summary>
	''' Opens a modal maintenance issue form for either the current common area and unit or the
	''' stored AdhocPoint, plus the current group and client.
	''' </summary>
	Private Sub NewMaintenanceIssueToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewMaintenanceIssueToolStripMenuItem.Click
		LoggingService.MethodTimeLogger.Enter(GetType(frmDXPlatMap).GetMethod("NewMaintenanceIssueToolStripMenuItem_Click", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
		Dim w As Stopwatch = Stopwatch.StartNew()

		Try
			Dim pFrm As New frmProblem

			' AdhocPoint equal to Nothing (its default value) means no ad hoc point is set, so the
			' issue is tied to the current common area and unit. Otherwise both are cleared and
			' only the point is passed.
			If AdhocPoint = Nothing Then
				pFrm.CommonArea = gCore.CurrentCommonArea
				pFrm.Unit = gCore.CurrentUnit
			Else
				pFrm.CommonArea = Nothing
				pFrm.Unit = Nothing
				pFrm.AdhocPoint = AdhocPoint
			End If
			pFrm.Group = gCore.CurrentGroup
			pFrm.Client = gCore.CurrentClient
			' ShowDialog blocks until the form closes, so the handler ends only after the user has
			' finished with the issue.
			pFrm.ShowDialog()


		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(frmDXPlatMap).GetMethod("NewMaintenanceIssueToolStripMenuItem_Click", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
			Throw
		Finally
			w.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(frmDXPlatMap).GetMethod("NewMaintenanceIssueToolStripMenuItem_Click", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), w.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
		End Try
	End Sub

	''' <summary>
	''' Only the entry and elapsed time of this click are logged; the Try block contains no other
	''' statements.
	''' </summary>
	Private Sub CloseMenuToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseMenuToolStripMenuItem.Click
		LoggingService.MethodTimeLogger.Enter(GetType(frmDXPlatMap).GetMethod("CloseMenuToolStripMenuItem_Click", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
		Dim w As Stopwatch = Stopwatch.StartNew()

		Try

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(frmDXPlatMap).GetMethod("CloseMenuToolStripMenuItem_Click", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
			Throw
		Finally
			w.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(frmDXPlatMap).GetMethod("CloseMenuToolStripMenuItem_Click", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), w.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
		End Try
	End Sub


End Class
