' Works out which desktop upgrade files a client needs by comparing its file list with the
' server's UpgradeFiles rows, either through the web service or by querying the table directly.
' The two Check methods pick the route from mSettings.ConnectionType or Ping. On the direct route
' they parse each client "version|date" string with GetVersionPart and GetDatePart, mark matched
' rows in an added Found column, and return IDs and paths in the parallel ByRef arrays upgFileIDS
' and NewFile. Server rows the client never matched are returned as well. DownloadTheUpdateFiles
' fills the binary data for flagged UpgradeFile entries, and IsNewerVersion compares versions down
' to the build number.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports UpgradePackager.FileObject
Imports AlmeVo
Imports CaliberData.CaliberWS
Imports System.Data.OleDb
Imports SharedObjects

Namespace CaliberData
Partial Public Class Data : Implements IDisposable




	''' <summary>
	''' Returns True with results in the ByRef arguments, or False with erMsg set. upgFileIDS and
	''' NewFile are kept the same length, and index k of one pairs with index k of the other. If
	''' neither route applies, the arguments are left as passed in and True is returned.
	''' </summary>
	Public Function CheckDesktopVersion(curFilePath() As String, curFileVersion() As String, ByRef upgFileIDS() As Integer, ByRef NewFile() As String, ByRef UpgradesExist As Boolean, ByRef erMsg As String) As Boolean
		Try
			'-- Get the files that exist on this server that are NOT a Zip file. This to functionality where we add Zip files without adding the orignal file.

			Dim blnUseWS As Boolean = False
			Dim blnUseDirect As Boolean = False
			' Both WebService and DirectConnect settings take the direct SQL route below. The ws
			' call is used only for other connection types, and only when Ping succeeds.
			If mSettings.ConnectionType = Enums.ConnectionTypes.WebService Or mSettings.ConnectionType = Enums.ConnectionTypes.DirectConnect Then
				blnUseDirect = True
			ElseIf Ping() Then
				blnUseWS = True
			End If
			If blnUseWS Then
				If Not ws.CheckDesktopVersion(curFilePath, curFileVersion, upgFileIDS, NewFile, UpgradesExist, erMsg) Then
					Return False
				Else
					' Drops .cab entries from the web service result. If every entry was a .cab,
					' NewFile becomes a one-slot array holding Nothing and UpgradesExist is
					' cleared.
					If Not NewFile Is Nothing And UpgradesExist Then
						'-- We may have added a zip to the package which is only needed to get it out. So add it for this release.
						Dim arNewFiles() As String = Nothing
						For k As Integer = 0 To NewFile.Length - 1
							If Not NewFile(k).ToLower.EndsWith(".cab") Then
								If arNewFiles Is Nothing Then
									ReDim arNewFiles(0)
								Else
									' ReDim takes an upper bound, so passing the current Length
									' grows the array by one: length 2 becomes length 3, and the
									' new slot is index 2 (Length - 1).
									ReDim Preserve arNewFiles(arNewFiles.Length)
								End If

								arNewFiles(arNewFiles.Length - 1) = NewFile(k)
							End If
						Next
						If arNewFiles Is Nothing Then
							ReDim NewFile(0)
							UpgradesExist = False
						Else
							NewFile = arNewFiles
						End If
					End If
				End If
			ElseIf blnUseDirect Then
				Dim sSQL As String = ""
				Dim dsExisting As New DataSet
				' Only rows whose FileType matches the Desktop file type are loaded. Each loaded
				' row is a candidate upgrade for the client.
				sSQL = "SELECT ID,FileName,RelativePath,FileDate,FileVersion,PackageVersion FROM UpgradeFiles " _
				& "WHERE FileType = " & iNull(UpgradeFile.FileTypes.Desktop, 1, True)
				If Not SelectFill(sSQL, "UpgradeFiles", dsExisting, erMsg) Then
					MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
					Return False
				Else

					' The new Found column is null on every row. Matched rows get "x", so the
					' later "Found IS NULL" pass can pick out server files the client does not
					' have.
					dsExisting.Tables("UpgradeFiles").Columns.Add("Found", GetType(String))

					' Clears the outputs so they hold only this call's results, whatever the
					' caller passed in.
					NewFile = Nothing
					upgFileIDS = Nothing

					Dim bHasNewCaliber As Boolean = False

					For i As Integer = 0 To curFilePath.Length - 1
						Dim verNew As System.Version = Nothing
						' Splits each client entry at the pipe. The version comes from the part
						' before it and the date from the part after it.
						Dim verCurrent As System.Version = GetVersionPart(curFileVersion(i))
						Dim dtNew As Date = New DateTime(2000, 1, 1)
						Dim dtCurrent As DateTime = GetDatePart(curFileVersion(i))

						Dim existFound As Boolean = False
						Dim upgFileID As Integer = 0
						Dim fileName As String = curFilePath(i).ToString

						' Takes the first backslash followed by a dotted name, so
						' "Tools\Caliber.exe" yields "Caliber.exe". A folder without a dot, such
						' as "\Tools", does not match on its own. A path with no backslash leaves
						' the group empty, and the whole path is used.
						Dim regResults As Match = System.Text.RegularExpressions.Regex.Match(fileName, "\\(?<FileName>\w+(?:\.\w+)+)", RegexOptions.IgnoreCase)
						If regResults.Groups("FileName").Value = "" Then
							fileName = curFilePath(i).ToString
						Else
							fileName = regResults.Groups("FileName").Value
						End If

						'-- Determine if the file should be added as a zip file for later upload.
						Dim bAddZip As Boolean = False

						' bAddZip is always False here, so rows are looked up by the plain file
						' name. If several rows share a name, all are marked Found, but the ID,
						' version and date kept are those of the last row.
						For Each dRow As DataRow In dsExisting.Tables("UpgradeFiles").Select("FileName = " & IIf(bAddZip, sNull(fileName.ToString & ".zip", 1, True), sNull(fileName.ToString, 1, True)))
							existFound = True
							dRow("Found") = "x"
							upgFileID = iNull(dRow("ID"), 0, True)

							Try
								verNew = New System.Version(sNull(dRow("FileVersion"), 0, True))
							Catch
								verNew = New Version(1, 0, 0, 0)
							End Try
							Try
								dtNew = dNull(dRow("FileDate"), 0, True)
							Catch ex As Exception
								dtNew = #1/1/2000#
							End Try
						Next
						Dim newFileFound As Boolean = False


						If existFound Then

							' Once a newer caliber.exe has been seen, every later matched file is
							' added with no version or date test. Files handled earlier are not
							' revisited, so the order of curFilePath affects the result.
							If bHasNewCaliber = True Then
								'-- Just use the new Caliber.exe file for all new files.
								UpgradesExist = True
								If upgFileIDS Is Nothing Then
									ReDim upgFileIDS(0)
									ReDim NewFile(0)
								Else
									If upgFileIDS.Length = 0 Then
										ReDim upgFileIDS(0)
									Else
										ReDim Preserve upgFileIDS(upgFileIDS.Length)
									End If

									If NewFile.Length = 0 Then
										ReDim NewFile(0)
									Else
										ReDim Preserve NewFile(NewFile.Length)
									End If

								End If
								newFileFound = True
								upgFileIDS(upgFileIDS.Length - 1) = upgFileID
								NewFile(NewFile.Length - 1) = IIf(bAddZip, curFilePath(i) + ".zip", curFilePath(i))
							Else
								' verCurrent is Nothing when the client gave no version before the
								' pipe. In that case only the date comparison below can add the
								' file.
								If verNew IsNot Nothing And verCurrent IsNot Nothing Then
									If verNew > verCurrent Then
										' Sets the flag only when caliber.exe is both a newer
										' version and has a newer date. That file is added itself
										' by the code that follows.
										If fileName.ToString.Trim.ToLower = "caliber.exe" And dtCurrent < dtNew Then
											bHasNewCaliber = True
										End If

										UpgradesExist = True
										If upgFileIDS Is Nothing Then
											ReDim upgFileIDS(0)
											ReDim NewFile(0)
										Else
											If upgFileIDS.Length = 0 Then
												ReDim upgFileIDS(0)
											Else
												ReDim Preserve upgFileIDS(upgFileIDS.Length)
											End If

											If NewFile.Length = 0 Then
												ReDim NewFile(0)
											Else
												ReDim Preserve NewFile(NewFile.Length)
											End If

										End If
										newFileFound = True
										upgFileIDS(upgFileIDS.Length - 1) = upgFileID
										NewFile(NewFile.Length - 1) = IIf(bAddZip, curFilePath(i) + ".zip", curFilePath(i))
									End If
								End If
								If Not newFileFound Then
									If dtNew > dtCurrent Then
										UpgradesExist = True
										If upgFileIDS Is Nothing Then
											ReDim upgFileIDS(0)
											ReDim NewFile(0)
										Else
											If upgFileIDS.Length = 0 Then
												ReDim upgFileIDS(0)
											Else
												ReDim Preserve upgFileIDS(upgFileIDS.Length)
											End If

											If NewFile.Length = 0 Then
												ReDim NewFile(0)
											Else
												ReDim Preserve NewFile(NewFile.Length)
											End If

										End If

										upgFileIDS(upgFileIDS.Length - 1) = upgFileID
										NewFile(NewFile.Length - 1) = curFilePath(i)
									End If
								End If

							End If
						End If
					Next

					' Server files the client does not have are returned as RelativePath\FileName,
					' for example "Plugins" and "x.dll" give "Plugins\x.dll". An empty
					' RelativePath gives just the file name.
					For Each dRow As DataRow In dsExisting.Tables("UpgradeFiles").Select("Found IS NULL")
						Dim fileName As String = ""
						fileName = sNull(dRow("RelativePath"), 0, True)
						If fileName <> "" Then fileName += "\"
						fileName += sNull(dRow("FileName"), 0, True)
						UpgradesExist = True
						If upgFileIDS Is Nothing Then
							ReDim upgFileIDS(0)
							ReDim NewFile(0)
						Else
							If upgFileIDS.Length = 0 Then
								ReDim upgFileIDS(0)
							Else
								ReDim Preserve upgFileIDS(upgFileIDS.Length)
							End If

							If NewFile.Length = 0 Then
								ReDim NewFile(0)
							Else
								ReDim Preserve NewFile(NewFile.Length)
							End If

						End If

						upgFileIDS(upgFileIDS.Length - 1) = iNull(dRow("ID"), 0, True)
						NewFile(NewFile.Length - 1) = fileName
					Next

				End If
			End If
			Try
				' Suppresses the upgrade when the only file to deliver is tmp_caliber.exe.config.
				' The empty Catch also absorbs the error raised when NewFile or its entry is
				' Nothing.
				If NewFile.Length = 1 AndAlso NewFile(0).Trim.ToLower.IndexOf("tmp_caliber.exe.config") > -1 Then
					'-- Do not do the upgrade
					UpgradesExist = False
				End If
			Catch ex As Exception

			End Try


		Catch ex As System.Net.WebException
			' Raised by the ws call or by Ping when the server cannot be reached.
			erMsg = "This feature requires a web service connection or an active internet connection."
			Return False
		Catch ex As Exception
			erMsg = "Error getting current file list for upgrade: " & ex.Message
			Return False
		End Try

		Return True
	End Function

	''' <summary>
	''' Follows the same two routes and the same matching rules as CheckDesktopVersion, returning
	''' results in the same ByRef arrays. It has no final check that suppresses an upgrade made up
	''' only of tmp_caliber.exe.config, and it declares sSQL outside the Try.
	''' </summary>
	Public Function CheckDesktopVersionNEWSTYLE(curFilePath() As String, curFileVersion() As String, ByRef upgFileIDS() As Integer, ByRef NewFile() As String, ByRef UpgradesExist As Boolean, ByRef erMsg As String) As Boolean
		Dim sSQL As String = ""
		Try
			'-- Get the files that exist on this server that are NOT a Zip file. This to functionality where we add Zip files without adding the orignal file.

			Dim blnUseWS As Boolean = False
			Dim blnUseDirect As Boolean = False
			If mSettings.ConnectionType = Enums.ConnectionTypes.WebService Or mSettings.ConnectionType = Enums.ConnectionTypes.DirectConnect Then
				blnUseDirect = True
			ElseIf Ping() Then
				blnUseWS = True
			End If
			If blnUseWS Then
				If Not ws.CheckDesktopVersion(curFilePath, curFileVersion, upgFileIDS, NewFile, UpgradesExist, erMsg) Then
					Return False
				Else
					If Not NewFile Is Nothing And UpgradesExist Then
						'-- We may have added a zip to the package which is only needed to get it out. So add it for this release.
						Dim arNewFiles() As String = Nothing
						For k As Integer = 0 To NewFile.Length - 1
							If Not NewFile(k).ToLower.EndsWith(".cab") Then
								If arNewFiles Is Nothing Then
									ReDim arNewFiles(0)
								Else
									ReDim Preserve arNewFiles(arNewFiles.Length)
								End If

								arNewFiles(arNewFiles.Length - 1) = NewFile(k)
							End If
						Next
						If arNewFiles Is Nothing Then
							ReDim NewFile(0)
							UpgradesExist = False
						Else
							NewFile = arNewFiles
						End If
					End If
				End If
			ElseIf blnUseDirect Then


				Dim dsExisting As New DataSet
				sSQL = "SELECT ID,FileName,RelativePath,FileDate,FileVersion,PackageVersion FROM UpgradeFiles " _
				& "WHERE FileType = " & iNull(UpgradeFile.FileTypes.Desktop, 1, True)
				If Not SelectFill(sSQL, "UpgradeFiles", dsExisting, erMsg) Then
					MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
					Return False
				Else

					dsExisting.Tables("UpgradeFiles").Columns.Add("Found", GetType(String))

					NewFile = Nothing
					upgFileIDS = Nothing

					Dim bHasNewCaliber As Boolean = False

					For i As Integer = 0 To curFilePath.Length - 1
						Dim verNew As System.Version = Nothing
						Dim verCurrent As System.Version = GetVersionPart(curFileVersion(i))
						Dim dtNew As Date = New DateTime(2000, 1, 1)
						Dim dtCurrent As DateTime = GetDatePart(curFileVersion(i))

						Dim existFound As Boolean = False
						Dim upgFileID As Integer = 0
						Dim fileName As String = curFilePath(i).ToString

						Dim regResults As Match = System.Text.RegularExpressions.Regex.Match(fileName, "\\(?<FileName>\w+(?:\.\w+)+)", RegexOptions.IgnoreCase)
						If regResults.Groups("FileName").Value = "" Then
							fileName = curFilePath(i).ToString
						Else
							fileName = regResults.Groups("FileName").Value
						End If

						'-- Determine if the file should be added as a zip file for later upload.
						Dim bAddZip As Boolean = False

						For Each dRow As DataRow In dsExisting.Tables("UpgradeFiles").Select("FileName = " & IIf(bAddZip, sNull(fileName.ToString & ".zip", 1, True), sNull(fileName.ToString, 1, True)))
							existFound = True
							dRow("Found") = "x"
							upgFileID = iNull(dRow("ID"), 0, True)

							Try
								verNew = New System.Version(sNull(dRow("FileVersion"), 0, True))
							Catch
								verNew = New Version(1, 0, 0, 0)
							End Try
							Try
								dtNew = dNull(dRow("FileDate"), 0, True)
							Catch ex As Exception
								dtNew = #1/1/2000#
							End Try
						Next
						Dim newFileFound As Boolean = False


						If existFound Then

							If bHasNewCaliber = True Then
								'-- Just use the new Caliber.exe file for all new files.
								UpgradesExist = True
								If upgFileIDS Is Nothing Then
									ReDim upgFileIDS(0)
									ReDim NewFile(0)
								Else
									If upgFileIDS.Length = 0 Then
										ReDim upgFileIDS(0)
									Else
										ReDim Preserve upgFileIDS(upgFileIDS.Length)
									End If

									If NewFile.Length = 0 Then
										ReDim NewFile(0)
									Else
										ReDim Preserve NewFile(NewFile.Length)
									End If

								End If
								newFileFound = True
								upgFileIDS(upgFileIDS.Length - 1) = upgFileID
								NewFile(NewFile.Length - 1) = IIf(bAddZip, curFilePath(i) + ".zip", curFilePath(i))
							Else
								If verNew IsNot Nothing And verCurrent IsNot Nothing Then
									If verNew > verCurrent Then
										If fileName.ToString.Trim.ToLower = "caliber.exe" And dtCurrent < dtNew Then
											bHasNewCaliber = True
										End If

										UpgradesExist = True
										If upgFileIDS Is Nothing Then
											ReDim upgFileIDS(0)
											ReDim NewFile(0)
										Else
											If upgFileIDS.Length = 0 Then
												ReDim upgFileIDS(0)
											Else
												ReDim Preserve upgFileIDS(upgFileIDS.Length)
											End If

											If NewFile.Length = 0 Then
												ReDim NewFile(0)
											Else
												ReDim Preserve NewFile(NewFile.Length)
											End If

										End If
										newFileFound = True
										upgFileIDS(upgFileIDS.Length - 1) = upgFileID
										NewFile(NewFile.Length - 1) = IIf(bAddZip, curFilePath(i) + ".zip", curFilePath(i))
									End If
								End If
								If Not newFileFound Then
									If dtNew > dtCurrent Then
										UpgradesExist = True
										If upgFileIDS Is Nothing Then
											ReDim upgFileIDS(0)
											ReDim NewFile(0)
										Else
											If upgFileIDS.Length = 0 Then
												ReDim upgFileIDS(0)
											Else
												ReDim Preserve upgFileIDS(upgFileIDS.Length)
											End If

											If NewFile.Length = 0 Then
												ReDim NewFile(0)
											Else
												ReDim Preserve NewFile(NewFile.Length)
											End If

										End If

										upgFileIDS(upgFileIDS.Length - 1) = upgFileID
										NewFile(NewFile.Length - 1) = curFilePath(i)
									End If
								End If

							End If
						End If
					Next

					For Each dRow As DataRow In dsExisting.Tables("UpgradeFiles").Select("Found IS NULL")
						Dim fileName As String = ""
						fileName = sNull(dRow("RelativePath"), 0, True)
						If fileName <> "" Then fileName += "\"
						fileName += sNull(dRow("FileName"), 0, True)
						UpgradesExist = True
						If upgFileIDS Is Nothing Then
							ReDim upgFileIDS(0)
							ReDim NewFile(0)
						Else
							If upgFileIDS.Length = 0 Then
								ReDim upgFileIDS(0)
							Else
								ReDim Preserve upgFileIDS(upgFileIDS.Length)
							End If

							If NewFile.Length = 0 Then
								ReDim NewFile(0)
							Else
								ReDim Preserve NewFile(NewFile.Length)
							End If

						End If

						upgFileIDS(upgFileIDS.Length - 1) = iNull(dRow("ID"), 0, True)
						NewFile(NewFile.Length - 1) = fileName
					Next

				End If
			End If

		Catch ex As System.Net.WebException
			erMsg = "This feature requires a web service connection or an active internet connection."
			Return False
		Catch ex As Exception
			erMsg = "Error getting current file list for upgrade: " & ex.Message
			Return False
		End Try

		Return True
	End Function

	''' <summary>
	''' Parses the text before the first pipe as a dotted version of one to four parts: "3.2" gives
	''' 3.2 and "7" gives 7.0. More than four parts keeps the default 1.0.0.0. A non-numeric part
	''' makes CInt throw to the caller, and an empty first part, such as "|date", returns Nothing.
	''' </summary>
	Public Function GetVersionPart(curFileVersion As String) As System.Version
		Dim verStr() As String = curFileVersion.Split("|"c)
		If verStr.Length > 0 Then
			If Not verStr(0) = "" Then
				Dim veriStr() As String
				veriStr = verStr(0).Split("."c)
				Dim verNew As New Version(1, 0, 0, 0)
				Select Case veriStr.Length
					Case 4
						verNew = New Version(CInt(veriStr(0)), CInt(veriStr(1)), CInt(veriStr(2)), CInt(veriStr(3)))
					Case 3
						verNew = New Version(CInt(veriStr(0)), CInt(veriStr(1)), CInt(veriStr(2)))
					Case 2
						verNew = New Version(CInt(veriStr(0)), CInt(veriStr(1)))
					Case 1
						verNew = New Version(CInt(veriStr(0)), 0)
				End Select
				Return verNew
			Else
				Return Nothing
			End If
		Else
			Return Nothing
		End If
	End Function

    ''' <summary>
    ''' Reads the text after the first pipe as a date when IsDate accepts it. Otherwise it returns
    ''' the same fixed default date used for server rows, so a missing date never counts as newer
    ''' than the default.
    ''' </summary>
    Public Function GetDatePart(curFileVersion As String) As DateTime
        Dim verStr() As String = curFileVersion.Split("|"c)
        If verStr.Length > 1 Then
            If IsDate(verStr(1)) Then
                Return CDate(verStr(1))
            Else
                Return #1/1/2000#
            End If
        Else
            Return #1/1/2000#
        End If
    End Function
	''' <summary>
	''' Returns a Boolean boxed as Object. For each entry with NewFile set, it loads the FileData
	''' column of the UpgradeFiles row matching FileID into Bin. It stops at the first failed
	''' download, and entries processed before that keep their data.
	''' </summary>
	Public Function DownloadTheUpdateFiles(ByRef erMsg As String, arUpgradeFiles As ArrayList) As Object
		Try
			For Each file As UpgradeFile In arUpgradeFiles
				If file.NewFile Then
					Dim binData() As Byte = Nothing

					If DownloadObject(binData, "UpgradeFiles", "FileID", "FileData", file.FileID, erMsg) = False Then
						Return False
					End If

					file.Bin = binData
				End If
			Next
		Catch ex As Exception
			erMsg = ex.Message
			Return False
		End Try
		Return True
	End Function
	Public Function IsNewerVersion(NewVersion As Version, ExistingVersion As String) As Boolean
		Dim vOld As New Version(ExistingVersion)

		If NewVersion.Major > vOld.Major Then
			Return True
		ElseIf NewVersion.Major < vOld.Major Then
			Return False
		Else
			If NewVersion.Minor > vOld.Minor Then
				Return True
			ElseIf NewVersion.Minor < vOld.Minor Then
				Return False
			Else
				If NewVersion.Build > vOld.Build Then
					Return True
				End If
			End If
		End If

		Return False

	End Function
End Class
End Namespace
