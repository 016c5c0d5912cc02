' Drives the picture gallery, custom-field saving, billing-total lookups and tab-by-tab loading
' for the unit details control, all working on the unit held in gCore.CurrentUnit. Picking a tab
' loads its content: the pictures tab either queries the database through LoadPictures or rebuilds
' the gallery from the unit's cached Pictures list through DisplayPictures. The igMain gallery
' events add, delete or re-caption pictures by changing records in that same list and then saving
' the whole unit. Each method wraps its body in the same MethodTimeLogger pattern of entry, fault
' and elapsed-time logging under the "Account Dashboard.Unit Details" category.
Imports System.IO
Imports Common_Objects
Imports DevExpress.Charts.Native
Imports DevExpress.XtraEditors
Imports AlmeVo

Partial Public Class frmUnitDetailsNew
    Inherits DevExpress.XtraEditors.XtraUserControl

    'The array of customfields that appear on this unit

    Public Sub ReloadUnit(ByRef u As Unit)
        ' The stopwatch starts before anything else and is read in the Finally block, so elapsed
        ' time is logged even when the body throws; every method below repeats this pattern.
        Dim stpWatch As Stopwatch = Stopwatch.StartNew
        Dim methodParams As Object() = New Object() {u}
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details", methodParams, False)
        Try

            ' The unit is stored globally rather than in a field of the control, because the
            ' picture, tab and save handlers in this class all read gCore.CurrentUnit.
            gCore.CurrentUnit = u
            LoadUnit()
        Catch ex As Exception
            ' The fault is logged and then rethrown with a bare Throw, which keeps the original
            ' stack trace, so callers still receive the exception.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

#Region "Pic Recs"

    ''' <summary>
    ''' Queries the picture records for the current unit, builds one gallery picture for each row,
    ''' caches each record on the unit and shows the gallery if anything was added.
    ''' </summary>
    Private Sub LoadPictures()
        Dim stpWatch As Stopwatch = Stopwatch.StartNew
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details", False)
        Try
            Try
                Dim ErrorMessage As String = ""
                Dim ds As New DataSet
                Dim strSQL As String = ""

                ' The gallery is emptied first so that reloading the same unit does not add a
                ' second copy of each thumbnail.
                igMain.RemoveAllPictures()

                ' The stored procedure gets four arguments: the picture record type, the unit
                ' reference type, the unit ID and a literal 0. Each of the first three is passed
                ' through xNullFunctions.iNull with 1 as its fallback.
                strSQL = "EXEC LoadPicsAndRecs " & xNullFunctions.iNull(PicRec.PicRecTypes.Picture, 1, True) _
                & ", " & xNullFunctions.iNull(PicRec.ReferenceTypes.Unit, 1, True) & ", " _
                & xNullFunctions.iNull(gCore.CurrentUnit.UnitID, 1, True) & ", 0"
                ' The rows land in a table named "Pictures" inside ds, and the loop below reads
                ' that table by name.
                Globals.DT.SelectFill(strSQL, "Pictures", ds, ErrorMessage)

                Dim sr As DataRow
                For Each sr In ds.Tables("Pictures").Rows
                    Dim p As New PicRec(sr)

                    ' The gallery picture copies the record's author, caption, version (as its
                    ' date) and ID. Its path is the record's file name under the PicRecs folder of
                    ' gUserSettingsPath.
                    p.Picture = New kwImageGallery.Picture(True)
                    With p.Picture
                        .Author = p.Author
                        .Caption = p.Caption
                        .Date = p.Version
                        .ID = p.PicRecID
                        .Path = gUserSettingsPath & "PicRecs\" & p.Filename
                        .ImageGallery = igMain
                        .PictureID = p.PicRecID
                        ' A local copy whose version matches is read from disk. Otherwise the file
                        ' is downloaded and saved, and the stored version is updated to the
                        ' record's version.
                        If PicRecVersionIsCurrent(p.Filename, p.Version) Then
                            'image version is current
                            Using bmpFile As New Bitmap(.Path)
                                .Image = New Bitmap(bmpFile)
                            End Using

                        Else
                            'download outdated image
                            p.DownloadFile(ErrorMessage)
                            p.SaveFile()
                            UpdatePicRecVersion(p.Filename, p.Version)
                        End If
                    End With

                    igMain.AddPicture(p.Picture)
                    ' Adding the record to the unit's list is what sends later visits to the
                    ' pictures tab down the DisplayPictures path, because that list is then no
                    ' longer empty.
                    gCore.CurrentUnit.Pictures.Add(p)

                Next

                ' The gallery is only redrawn when this load put at least one picture in it.
                If igMain.Pictures.Count > 0 Then
                    igMain.DisplayPictures()
                End If
            Catch ex As Exception
                Throw
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the gallery from the unit's in-memory Pictures list without querying the database.
    ''' Each record gets a fresh gallery picture object, replacing any it held before, and local
    ''' files are checked and refreshed the same way LoadPictures does it.
    ''' </summary>
    Private Sub DisplayPictures()
        Dim stpWatch As Stopwatch = Stopwatch.StartNew
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details", False)
        Try
            Dim ErrorMessage As String = ""
            igMain.RemoveAllPictures()

            If gCore.CurrentUnit.Pictures IsNot Nothing Then
                For iPIndex As Integer = 0 To gCore.CurrentUnit.Pictures.Count - 1

                    Dim p As PicRec = gCore.CurrentUnit.Pictures.Item(iPIndex)

                    p.Picture = New kwImageGallery.Picture(True)
                    With p.Picture
                        .Author = p.Author
                        .Caption = p.Caption
                        .Date = p.Version
                        .ID = p.PicRecID
                        .Path = gUserSettingsPath & "PicRecs\" & p.Filename
                        .ImageGallery = igMain
                        .PictureID = p.PicRecID
                        If PicRecVersionIsCurrent(p.Filename, p.Version) Then
                            'image version is current
                            Using bmpFile As New Bitmap(.Path)
                                .Image = New Bitmap(bmpFile)
                            End Using

                        Else
                            'download outdated image
                            p.DownloadFile(ErrorMessage)
                            p.SaveFile()
                            UpdatePicRecVersion(p.Filename, p.Version)
                        End If
                    End With

                    igMain.AddPicture(p.Picture)
                Next

                ' Unlike LoadPictures, this redraws even when the list is empty, as long as the
                ' list itself is not Nothing.
                igMain.DisplayPictures()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

#Region "igMain"

    ''' <summary>
    ''' Lets the user pick one or more files. Each file becomes a gallery picture plus a new record
    ''' flagged for upload, and the unit is saved once after every selected file has been processed.
    ''' </summary>
    Private Sub igMain_AddNewPicture() Handles igMain.AddNewPicture
        Dim stpWatch As Stopwatch = Stopwatch.StartNew
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details", False)
        Try
            Dim ErrorMessage As String = ""
            If ofdPictures.ShowDialog = Windows.Forms.DialogResult.OK Then
                For Each F As String In ofdPictures.FileNames

                    Dim P As New kwImageGallery.Picture(True)
                    ' New pictures are credited to the display name of the user who is signed in.
                    P.Author = SharedObjects.Globals.gUsr.DisplayFL
                    P.Path = F
                    P.ImageGallery = igMain
                    Using bmpFile As New Bitmap(P.Path)
                        P.Image = New Bitmap(bmpFile)
                    End Using
                    igMain.AddPicture(P)
                    ' The gallery is redrawn after each file, so with several selections it is
                    ' redrawn once per file.
                    igMain.DisplayPictures()

                    Dim rec As New PicRec
                    With rec
                        .Author = P.Author
                        .Caption = P.Caption
                        ' The file name is taken after the last backslash, and then its last
                        ' extension is replaced with ".jpg". For example, C:\Photos\front.door.png
                        ' becomes front.door.png and then front.door.jpg, while Path keeps the
                        ' full original path. A name with no dot gives LastIndexOf a result of -1,
                        ' and Substring then throws.
                        .Filename = P.Path.Substring(P.Path.LastIndexOf("\") + 1)
                        .Filename = .Filename.Substring(0, .Filename.LastIndexOf(".")) & ".jpg"
                        .Path = P.Path
                        .RefType = PicRec.ReferenceTypes.Unit
                        .RefID = gCore.CurrentUnit.UnitID
                        .Type = PicRec.PicRecTypes.Picture
                        .UploadPicRec = True
                        .Version = Now()
                        .Picture = P
                    End With

                    ' The record only exists in the unit's list until the Save after the loop
                    ' runs.
                    gCore.CurrentUnit.Pictures.Add(rec)

                Next F

                gCore.CurrentUnit.Save(ErrorMessage)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, flags the matching record as Deleted, removes the picture from the
    ''' gallery and saves the unit.
    ''' </summary>
    Private Sub igMain_DeletePicture(ByVal PictureObject As Common_Objects.kwImageGallery.Picture) Handles igMain.DeletePicture
        Dim stpWatch As Stopwatch = Stopwatch.StartNew
        Dim methodParams As Object() = New Object() {PictureObject}
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details", methodParams, False)
        Try
            Dim ErrorMessage As String = ""
            If MsgBox("Are you sure you want to remove this picture?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                For Each P As PicRec In gCore.CurrentUnit.Pictures
                    ' A record matches on its PicRecID equalling the gallery picture's ID, which
                    ' LoadPictures and DisplayPictures set from the same value. Records without a
                    ' gallery picture are skipped, and only the first match is flagged.
                    If P.Picture IsNot Nothing AndAlso P.PicRecID = PictureObject.ID Then
                        P.State = AlmeVo.Enums.ObjectStates.Deleted
                        Exit For
                    End If
                Next
                ' The picture leaves the gallery and the unit is saved even if no record matched.
                ' The flagged record itself stays in the list.
                igMain.RemovePicture(PictureObject)
                igMain.DisplayPictures()
                gCore.CurrentUnit.Save(ErrorMessage)

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

    ''' <summary>
    ''' InputBox returns an empty string on Cancel, so cancelling on a picture that had a caption
    ''' counts as a change to an empty caption.
    ''' </summary>
    Private Sub igMain_EditPictureCaption(ByRef PictureObject As Common_Objects.kwImageGallery.Picture) Handles igMain.EditPictureCaption
        Dim stpWatch As Stopwatch = Stopwatch.StartNew
        Dim methodParams As Object() = New Object() {PictureObject}
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details", methodParams, False)
        Try
            Dim Caption As String = InputBox("Edit the picture caption:", "Picture Caption", PictureObject.Caption)
            Dim ErrorMessage As String = ""

            If Caption <> PictureObject.Caption Then
                PictureObject.Caption = Caption
                For Each P As PicRec In gCore.CurrentUnit.Pictures
                    'p.Picture is not always loaded. OK
                    If P.Picture IsNot Nothing AndAlso (P.Picture Is PictureObject And Not P.State = AlmeVo.Enums.ObjectStates.[New]) Then
                        P.Caption = Caption
                        P.State = AlmeVo.Enums.ObjectStates.Changed
                        Exit For

                    End If
                Next
                ' The save runs whenever the caption differs, whether or not a record was updated.
                gCore.CurrentUnit.Save(ErrorMessage)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try

    End Sub

#End Region

#End Region

    ''' <summary>
    ''' The Try block is empty, so this handler only records entry and timing.
    ''' </summary>
    Private Sub txtSQFT_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSQFT.TextChanged
        Dim stpWatch As Stopwatch = Stopwatch.StartNew
        Dim methodParams As Object() = New Object() {sender, e}
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details", methodParams, False)
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

    ''' <summary>
    ''' Saves every custom-field object that reports a change. One flag records whether any save
    ''' failed, and that flag picks the message shown.
    ''' </summary>
    Private Sub btnSaveCF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveCF.Click
        Dim stpWatch As Stopwatch = Stopwatch.StartNew
        Dim methodParams As Object() = New Object() {sender, e}
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details", methodParams, False)
        Try
            Dim ErrorMessage As String = ""
            Dim BAllSaved As Boolean = True

            ' The loop does not stop at a failure, so every changed field still gets a save
            ' attempt after an earlier one fails.
            For Each CFD As CFData In mARCFDataObjects
                If CFD.Changed Then
                    If CFD.Save(ErrorMessage) = False Then
                        BAllSaved = False
                    End If
                End If
            Next

            ' When nothing has changed, the flag stays True and the success message still appears.
            If BAllSaved = True Then

                MsgBox("Custom field data has been saved.", MsgBoxStyle.Information, "Custom Fields Saved")

            Else

                MsgBox("Failed to save custom fields." & vbCrLf & ErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

    ''' <summary>
    ''' The Try block is empty, so resizing only logs entry and timing.
    ''' </summary>
    Private Sub tpCustomFields_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tpCustomFields.Resize
        Dim stpWatch As Stopwatch = Stopwatch.StartNew
        Dim methodParams As Object() = New Object() {sender, e}
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details", methodParams, False)
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces one entry's original contribution in a stored total with its current value. For
    ''' example, a stored total of 100, an original of 30 and a current value of 45 give 100 - 30 +
    ''' 45 = 115. A missing entry in either list counts as 0.
    ''' </summary>
    Private Function GetTotalValue(ByVal id As Integer, ByVal curValue As Decimal) As Decimal
        Dim stpWatch As Stopwatch = Stopwatch.StartNew
        Dim methodParams As Object() = New Object() {id, curValue}
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details", methodParams, False)
        Try
            Dim orig, total As Decimal
            orig = 0 : total = 0

            ' The two lists are laid out the opposite way round. In arTotals the ID is in Value
            ' and the total is in Text, while in arOrigPercents the ID is in Text and the original
            ' amount is in Value.
            For Each li As ListItem In arTotals
                If li.Value = id Then
                    total = xNullFunctions.decNull(li.Text, 0, True)
                    Exit For
                End If
            Next
            For Each li As ListItem In arOrigPercents
                If xNullFunctions.iNull(li.Text, 0, True) = id Then
                    orig = li.Value
                    Exit For

                End If
            Next
            Return (total - orig) + curValue
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Function

    ''' <summary>
    ''' Performs the same arOrigPercents lookup as GetTotalValue, returning the Value of the first
    ''' item whose Text converts to the ID, or 0 when none matches.
    ''' </summary>
    Private Function GetListItem(ByVal id As Integer) As Decimal
        Dim stpWatch As Stopwatch = Stopwatch.StartNew
        Dim methodParams As Object() = New Object() {id}
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details", methodParams, False)
        Try
            For Each li As ListItem In arOrigPercents
                If xNullFunctions.iNull(li.Text, 0, True) = id Then
                    Return li.Value

                End If
            Next
            Return 0
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Function

    ''' <summary>
    ''' Loads the content of the selected tab when that tab becomes active, working from
    ''' gCore.CurrentUnit.
    ''' </summary>
    Private Sub TabControl1_SelectionChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedPageChanged
        Dim stpWatch As Stopwatch = Stopwatch.StartNew
        Dim methodParams As Object() = New Object() {sender, e}
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details", methodParams, False)
        Try
            Dim Tab As DevExpress.XtraTab.XtraTabPage = TabControl1.SelectedTabPage

            ' With no current unit, no tab loads anything.
            If gCore.CurrentUnit IsNot Nothing Then
                Select Case Tab.Name
                    Case "tpDocuments"
                        LoadDocuments()
                    Case "tpPictures"
                        ' An empty Pictures list triggers a database load, and a filled one is
                        ' redrawn from memory. A unit that has no pictures is therefore queried
                        ' again each time this tab is shown.
                        If gCore.CurrentUnit.Pictures.Count = 0 Then
                            LoadPictures()
                        Else
                            DisplayPictures()
                        End If
                        Me.Refresh()
                    Case "tpNotes"
                        ' Notes and custom fields load only while their collections are empty,
                        ' whereas documents load on every visit to their tab.
                        If gCore.CurrentUnit.Notes.Count = 0 Then LoadNotes()
                    Case "tpParameters"
                        ' An empty billing-parameter collection is swapped for a new empty
                        ' ArrayList rather than passing the unit's own collection. The totals are
                        ' loaded either way, after the parameters.
                        If gCore.CurrentUnit.BillingParameters.Count = 0 Then
                            LoadBillingParameters(New ArrayList)
                        Else
                            LoadBillingParameters(gCore.CurrentUnit.BillingParameters)
                        End If
                        LoadBillingParameterTotals()
                    Case "tpCustomFields"
                        If gCore.CurrentUnit.CustomFields.Count = 0 Then LoadCustomFields()
                    Case "tpRentals"

                        ' The rentals tab only moves focus to its save button.
                        btnRentalPropertiesSave.Focus()
                End Select
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

    ''' <summary>
    ''' Carries no Handles clause and has an empty Try block, so any call only logs entry and
    ''' timing.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew
        Dim methodParams As Object() = New Object() {sender, e}
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details", methodParams, False)
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

End Class
