' Builds display text for the architectural viewer: an HTML fragment of thumbnail image tags for
' pictures attached to a record, a one-line summary of the active filters, and a double-click
' action on the main grid. Picture rows are read from PicsAndRecs, each blob is downloaded, saved
' as a JPEG under the user settings folder and referenced by a file URL. The filter summary reads
' the selected tree node from fMain and the shared vs settings, and leaves date wording to
' GetDateFilterInfo. Each method logs entry, elapsed time and faults through LoggingService, then
' rethrows.
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Data
Imports DevExpress.XtraEditors.ViewInfo
Imports AlmeVo
Imports Caliber.Data_Objects
Imports Caliber.Common_Objects

Partial Public Class frmDXArchitecturalViewer
	Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Global Declarations"

#End Region

#Region "Display Functions"

	''' <summary>
	''' Returns concatenated img tags, or a single "&amp;nbsp;" when nothing was shown. numPics
	''' receives the count of pictures actually rendered, which is 0 when bPics is False.
	''' </summary>
	Private Function DisplayPictures(
	  ProblemID As Integer,
	  Type As Integer,
	  bPics As Boolean,
	  ByRef numPics As Integer) As String

		LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer", New Object() {ProblemID, Type, bPics, numPics}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()

		Try

			Dim sMain As String, sError As String, numPicsTotal As Integer, sSQL As String

			sMain = ""
			sError = ""
			numPicsTotal = 0

			sSQL = ""

			If bPics Then

				' The longer side of each thumbnail is scaled to this many pixels.
				Dim iPhotoMaxDimension As Decimal = 100
				Dim dsPics As New DataSet

				Try
					sSQL = "SELECT * FROM PicsAndRecs " _
						   & "WHERE IsDeleted = 0 AND PicRecType = 0 AND RefType = " & Type & " AND RefID = " & xNullFunctions.iNull(ProblemID, 1, True) _
						   & " ORDER BY DateCreated"
					DT.SelectFill(sSQL, "Pics", dsPics, sError)
					For Each r As DataRow In dsPics.Tables("Pics").Rows
						Dim b As Byte() = Nothing
						Dim s As New IO.MemoryStream
						Dim photo As Bitmap = Nothing

						' Pictures whose blob comes back as Nothing are skipped and are not
						' counted.
						DT.DownloadObject(b, "PicsandRecs", "PicRecID", "PicRecBLOB", xNullFunctions.iNull(r("PicRecID"), 0, True), sError)
						If b IsNot Nothing Then
							s.Write(b, 0, b.Length)
							' A Bitmap built from a stream needs that stream for its whole
							' lifetime, so copying it into a new Bitmap lets the stream be closed
							' right after.
							Using tmp As New Bitmap(s)
								photo = New Bitmap(tmp)
							End Using
							s.Close()
							s.Dispose()
							s = Nothing
							Dim iWidth As Decimal, iHeight As Decimal
							' Keeps the aspect ratio. A 400x300 photo gives width 100 and height
							' 75. A 300x600 photo gives width 50 and height 100.
							If photo.Height > photo.Width Then
								iWidth = (photo.Width / photo.Height) * iPhotoMaxDimension
								iHeight = iPhotoMaxDimension
							Else
								iHeight = (photo.Height / photo.Width) * iPhotoMaxDimension
								iWidth = iPhotoMaxDimension
							End If

							' Create attachments directory if it doesn't exist
							If Not IO.Directory.Exists(gUserSettingsPath & "PicRecs") Then
								Dim di As IO.DirectoryInfo
								di = IO.Directory.CreateDirectory(gUserSettingsPath & "PicRecs")
							End If

							' The file name is the PicRecID, so re-displaying the same record
							' overwrites the earlier file instead of adding another.
							Using copy As New Bitmap(photo)
								copy.Save(gUserSettingsPath & "PicRecs\" & xNullFunctions.iNull(r("PicRecID"), 0, True) & ".jpg", System.Drawing.Imaging.ImageFormat.Jpeg)
							End Using
							photo.Dispose()

							' The browser loads the saved file from disk and is told the scaled
							' size. The id uses picCount, which this method only increments and
							' never resets.
							sMain &= "&nbsp;&nbsp;<img src=""file://" & gUserSettingsPath & "PicRecs\" & xNullFunctions.iNull(r("PicRecID"), 0, True) & ".jpg"" style=""border: 1px solid #777777;"" height=""" & iHeight & """ width=""" & iWidth & """ id=""pic" & picCount & """>"

							picCount += 1
							numPicsTotal += 1

						Else
							' Do not display pic
						End If
					Next
				Catch ex As Exception
					' A failure anywhere in the loop ends picture processing. Tags already built
					' stay in sMain and are still counted in numPics.
					sError = ex.Message
				End Try
			End If

			numPics = numPicsTotal

			' Keeps the returned fragment non-empty so the caller always has something to insert.
			If sMain = "" Then sMain = "&nbsp;"

			' Return the string
			Return sMain

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
		End Try
	End Function

#End Region

#Region "Other Functions"

	''' <summary>
	''' Every segment ends in ", ", so the result keeps a trailing separator. For example, a "Home
	''' -" node, DateOption 0 and only the Open and Closed flags give "Filter Info:  All Clients,
	''' All Dates, Open Violations, Closed Violations, ".
	''' </summary>
	Public Function GetFilterInfo() As String

		LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer", False)
		Dim sw As Stopwatch = Stopwatch.StartNew()

		Try
			Dim sMessage As String

			' Define starting text
			sMessage = "Filter Info:  "

			' Current Selection
			If Not fMain.GetSelectedNodeText = "" Then
				Dim sNode As String = fMain.GetSelectedNodeText()

				' A node whose text starts with "Home -" stands for the unfiltered top level, so
				' it is reported as all clients.
				If sNode.StartsWith("Home -") Then
					sMessage &= "All Clients, "
				Else
					sMessage &= sNode & ", "
				End If
			End If

			' Date Range
			If vs.DateOption = 0 Then
				sMessage &= "All Dates, "
			Else
				sMessage &= GetDateFilterInfo()
			End If

			' Status
			If vs.StatusAll Then
				sMessage &= "All Statuses, "
			Else
				' Flags are checked independently and may combine. If StatusAll is False and no
				' flag is set, no status text is added.
				If vs.StatusOpen Then sMessage &= "Open Violations, "
				If vs.StatusPastDue Then sMessage &= "Past Due Violations, "
				If vs.StatusClosed Then sMessage &= "Closed Violations, "
				If vs.StatusMonitored Then sMessage &= "Monitored Items, "
				If vs.StatusAwaitingPrinting Then sMessage &= "Awaiting Printing, "
				If vs.StatusBypassed Then sMessage &= "Bypassed Notification Process, "
			End If

			' Return the results
			Return sMessage

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
		End Try
	End Function

	''' <summary>
	''' Returns an empty string for any option not listed, which includes the value 0 that
	''' GetFilterInfo handles itself. The Since and Between dates use the current culture's short
	''' date format.
	''' </summary>
	Private Function GetDateFilterInfo() As String

		LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer", False)
		Dim sw As Stopwatch = Stopwatch.StartNew()

		Try
			Dim sMessage As String

			' Date Range
			Select Case vs.DateOption
				Case ViewerSettings.DateOptions.Today
					sMessage = "Today, "
				Case ViewerSettings.DateOptions.ThisWeek
					sMessage = "This Week, "
				Case ViewerSettings.DateOptions.ThisMonth
					sMessage = "This Month, "
				Case ViewerSettings.DateOptions.ThisQuarter
					sMessage = "This Quarter, "
				Case ViewerSettings.DateOptions.ThisYear
					sMessage = "This Year, "
				Case ViewerSettings.DateOptions.Yesterday
					sMessage = "Yesterday, "
				Case ViewerSettings.DateOptions.LastWeek
					sMessage = "Last Week, "
				Case ViewerSettings.DateOptions.LastMonth
					sMessage = "Last Month, "
				Case ViewerSettings.DateOptions.LastQuarter
					sMessage = "Last Quarter, "
				Case ViewerSettings.DateOptions.LastYear
					sMessage = "Last Year, "
				Case ViewerSettings.DateOptions.Since
					sMessage = "Since " & vs.DateStart.ToShortDateString & ", "
				Case ViewerSettings.DateOptions.Between
					sMessage = "Dates between " & vs.DateStart.ToShortDateString & " and " & vs.DateEnd.ToShortDateString & ", "
				Case Else
					sMessage = ""
			End Select

			' Return the result
			Return sMessage

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
		End Try
	End Function

#End Region


#Region " Handles "
	Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick

		LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()

		Try
			' Control.MousePosition is in screen coordinates, so it is converted to the grid
			' control's client space before the hit test. Clicks on headers or empty space are
			' ignored.
			Dim hitInfo As GridHitInfo = gvMain.CalcHitInfo(gcMain.PointToClient(Control.MousePosition))

			If hitInfo.InRowCell Then
				If gvMain.GetSelectedRows.Count > 0 Then
					' The outer check already excludes zero, so the first case means exactly one
					' selected row. That opens it through the Edit button's click, and two or more
					' rows bring up a warning instead.
					Select Case gvMain.GetSelectedRows.Count
						Case Is < 2
							tsbEdit.PerformClick()
						Case Else
							MsgBox("Please select a single Violation before opening.",
						 MsgBoxStyle.Exclamation, gBrandName)
					End Select
				End If
			End If

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
		End Try
	End Sub
#End Region

End Class
