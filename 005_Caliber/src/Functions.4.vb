' Helper routines that prepare letters and statements from Word/RTF templates. Template checks run
' a LoadTemplate stored procedure, build a Template from the first row, load its RTF document and
' confirm that the template file exists under the user settings Templates folder. A pipe-separated
' Templates.ini records one version per template file name: one routine reads it and another
' rewrites it. The bookmark image routines get a bitmap, save it as a JPEG under PicRecs and pass
' its file name and size to InsertPictureAtBookmark. A cleanup routine empties the two temp
' folders but keeps the files it is told to keep.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraRichEdit
Imports APClasses
Imports AlmeVo
Imports CommonObjects
Imports Delinquency
Imports Common_Objects
Imports ControlsLib
Imports BelteLin
Imports SharedObjects
Imports EmailLibrary
Imports Abstracts
Imports APVBCentralDispersing
Imports System.Drawing.Imaging
Imports System.Reflection
Imports Reports
Imports CommonClasses
Imports DevExpress.Utils
Imports APVendorManagement
Imports StaticObjects.Classes

Partial Module Functions

    ''' <summary>
    ''' Wraps value in a header and footer taken from a bracketed params string. For example, value
    ''' "Smith" with params "[Dear |,]" gives "Dear Smith,". A Nothing value becomes "". A blank
    ''' value, or an empty or Nothing params (VB treats Nothing = "" as True), returns the value
    ''' with no header or footer added.
    ''' </summary>
    Public Function GetParamData(ByVal value As String, ByVal params As String) As String
        If IsNothing(value) Then value = ""
        If params = "" Or value.Trim = "" Then Return value
        'Expected Format: [x|y]    (x is the header/indented text that prefixes 'value' and y is the footer that suffixes 'value')
        Dim p() As String = params.Substring(1, params.Length - 2).Split("|"c)
        Dim header As String = p(0)
        Dim footer As String = ""
        ' The footer is optional; a params string with no "|" adds only a header.
        If p.Length > 1 Then footer = p(1)
        Return header.Replace("^p", vbCrLf) & value & footer.Replace("^p", vbCrLf)
    End Function

    ''' <summary>
    ''' Builds the assembly description text. With no gAppName it returns the entry assembly's full
    ''' name. Otherwise the first gAppName.Length characters of the calling assembly's full name are
    ''' replaced by the trimmed gAppName and a comma.
    ''' </summary>
    Public Function getAboutForm() As String
        If gAppName = "" Then
            Return Assembly.GetEntryAssembly.GetName(False).FullName
        Else
            Return gAppName.Trim + "," + Assembly.GetCallingAssembly.GetName(False).FullName.Substring(gAppName.Length)
        End If
    End Function

    ''' <summary>
    ''' Checks a template without any user prompt. It returns False with eMsg set when the query
    ''' fails, no row comes back, the RTF document fails to load, or the file is missing. On success
    ''' it sets TemplateRow and FullTemplatePath. Any exception is reduced to its message in eMsg.
    ''' </summary>
    Public Function ValidateEDTemplate(ByVal TemplateID As Integer, ByRef TemplateRow As DataRow, ByRef FullTemplatePath As String, ByRef eMsg As String) As Boolean
        'ValidateTemplate returns True if the template was validated and an error code.  This function assumes
        'that a valid TemplateID has been provided and does not attempt to confirm that valid ID was provided.
        'If a valid TemplateID was not provided, then FALSE and a 'No template provided' error message is returned
        Try
            Dim data As New DataSet
            Dim oTemplate As Template = Nothing
            Dim sSQL$ = ""
            ' The ID is formatted into the EXEC text by xNullFunctions.iNull; the result goes into
            ' a table named "Templates" that the loop below reads.
            sSQL = "EXEC LoadTemplate " & xNullFunctions.iNull(TemplateID, 1, True)
            If Not Globals.DT.SelectFill(sSQL, "Templates", data, eMsg) Then Return False
            ' Only the first row is used. TemplateRow is returned ByRef, so the caller gets the
            ' same DataRow the Template was built from.
            For Each R As DataRow In data.Tables("Templates").Rows
                'There will only be one row.
                TemplateRow = R
                oTemplate = New Template(R, gUsr)
                Exit For
            Next
            If oTemplate IsNot Nothing Then
                ' LoadRTFDocument must succeed before the file check. Its own eMsg is passed back
                ' to the caller unchanged.
                If Not oTemplate.LoadRTFDocument(eMsg) Then Return False
            Else
                eMsg = "The selected template does not exist.  Please try again."
                Return False
            End If
            ' The path is made by plain concatenation, so gUserSettingsPath must already end with
            ' a path separator.
            FullTemplatePath = gUserSettingsPath + "Templates\" + oTemplate.FileName
            If Not IO.File.Exists(FullTemplatePath) Then
                eMsg = "Unable to locate and/or download the specified template file."
                Return False
            End If
            Return True
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

    'Returns True if the selected template is valid and the print desired data.  Sets FullTemplatePath to point to
    'the template (full path).  Sets eMsg = "" and returns FALSE if the user selects cancel.
    Public Function ValidateTemplate(ByVal TemplateID As Integer, ByRef TemplateRow As DataRow, ByRef FullTemplatePath As String, ByVal GroupID As Integer, ByVal src As Integer, ByRef eMsg As String) As Boolean
        'ValidateTemplate returns True if the template was validated and an error code.  This function assumes
        'that a valid TemplateID has been provided and does not attempt to confirm that valid ID was provided.
        'If a valid TemplateID was not provided, then FALSE and a 'No template provided' error message is returned
        Try
            Dim data As New DataSet
            Dim oTemplate As Template = Nothing
            Dim sSQL$ = ""
            sSQL = "EXEC LoadTemplate " & xNullFunctions.iNull(TemplateID, 1, True)
            ' Unlike ValidateEDTemplate, the SelectFill result is not checked here. A failed query
            ' leads either to no rows, which means no template, or to an exception that the Catch
            ' below handles.
            Globals.DT.SelectFill(sSQL, "Templates", data, eMsg)
            For Each R As DataRow In data.Tables("Templates").Rows
                'There will only be one row.
                TemplateRow = R
                oTemplate = New Template(R, gUsr)
                Exit For
            Next
            ' When src is not 0, no prompt is shown. A missing template then goes straight to the
            ' "does not exist" error further down.
            If oTemplate Is Nothing And src = 0 Then 'we're not pulling data from the WebManager
                'Warn that no template is set up for this TemplateType and GroupID
                'and allow the user to select a template or cancel.
                Dim answer As MsgBoxResult = MsgBox("No template is defined for this notification stage." & vbCrLf & vbCrLf & "Do you want to select a template to use for this notification?", vbQuestion + vbYesNo, "Define Template")
                If answer = MsgBoxResult.Yes Then
                    Dim frmTemplate As New frmSelectTemplate
                    ' The dialog lists only LetterHead templates for the given GroupID.
                    frmTemplate.LoadTemplates(GroupID, Template.TemplateTypes.LetterHead)
                    Dim d As DialogResult = frmTemplate.ShowDialog
                    If d = DialogResult.OK Then
                        oTemplate = DirectCast(frmTemplate.cboTemplates.SelectedItem, Template)
                        ' Get updated Template Record in Case we selected a TemplatePrice
                        sSQL = "EXEC LoadTemplate " & xNullFunctions.iNull(oTemplate.TemplateID, 1, True)
                        Globals.DT.SelectFill(sSQL, "Templates", data, eMsg)
                        For Each R As DataRow In data.Tables("Templates").Rows
                            oTemplate = New Template(R, gUsr)
                            TemplateRow = R
                        Next
                    Else
                        eMsg = "You must select a template in order to print a notification letter.  Please try again."
                        Return False
                    End If
                    ' This is reached only when the dialog returned OK but had no selected item.
                    If oTemplate Is Nothing Then
                        eMsg = "Template is missing.  Printing has been cancelled."
                        Return False
                    End If

                Else
                    eMsg = ""
                    Return False
                End If
            End If
            If oTemplate IsNot Nothing Then
                If Not oTemplate.LoadRTFDocument(eMsg) Then Return False
            Else
                eMsg = "The selected template does not exist.  Please try again."
                Return False
            End If
            FullTemplatePath = gUserSettingsPath + "Templates\" + oTemplate.FileName
            If Not IO.File.Exists(FullTemplatePath) Then
                eMsg = "Unable to locate and/or download the specified template file."
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            eMsg = "An error occurred while validating the template.  The error message is: " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Returns fixed sample statement lines for previewing a template without live data. The two
    ''' rows with empty descriptions hold totals: 270 + 15 − 270 + 270 = 285, the amount on the last
    ''' row.
    ''' </summary>
    Private Function GetDemoData() As ArrayList
        Dim arData As New ArrayList
        Dim line As New StatementLine
        line.Date = #10/15/2009#
        line.Description = ""
        line.Amount = 270
        arData.Add(line)

        line = New StatementLine
        line.Date = #10/16/2009#
        line.Description = "Late Fee"
        line.Amount = 15
        arData.Add(line)

        line = New StatementLine
        line.Date = #10/22/2009#
        line.Description = "Payment - Thank You"
        line.Amount = -270
        arData.Add(line)

        line = New StatementLine
        line.Date = #11/1/2009#
        line.Description = "Monthly Homeowner Dues Assessment"
        line.Amount = 270
        arData.Add(line)

        line = New StatementLine
        line.Date = #11/15/2009#
        line.Description = ""
        line.Amount = 285
        arData.Add(line)

        Return arData
    End Function
    ''' <summary>
    ''' Loads statement lines for one account between two dates through the GetStatementData
    ''' procedure. Each row's Date, Description and Amount columns pass through the xNullFunctions
    ''' helpers into a StatementLine. The query's error text is discarded, and no rows gives an
    ''' empty list.
    ''' </summary>
    Private Function GetStatementData(ByVal uaID As Integer, ByVal prevDate As Date, ByVal curDate As Date) As ArrayList
        Dim arData As New ArrayList
        Dim data As New DataSet
        Dim eMsg As String = ""
        Dim sSQL As String = ""
        sSQL = "EXEC GetStatementData " & xNullFunctions.iNull(uaID, 1, True) & ", " & xNullFunctions.dNull(prevDate, 1, True) & ", " & _
                                          xNullFunctions.dNull(curDate, 1, True)
        Globals.DT.SelectFill(sSQL, "D", data, eMsg)
        For Each R As DataRow In data.Tables("D").Rows
            Dim line As New StatementLine
            line.Date = xNullFunctions.dNull(R("Date"), 0, True)
            line.Description = xNullFunctions.sNull(R("Description"), 0, True)
            line.Amount = xNullFunctions.decNull(R("Amount"), 0, True, Nothing)
            arData.Add(line)
        Next
        Return arData
    End Function
    ''' <summary>
    ''' Deletes the top-level files in the user settings temp folder and the primary application
    ''' temp folder. Files whose full path is in arfileNames are kept. ArrayList.Contains compares
    ''' strings exactly, so callers must pass the same FullName text that DirectoryInfo gives back.
    ''' A failed delete skips only that one file.
    ''' </summary>
    Public Sub CleanUpTempFolder(ByVal arfileNames As ArrayList)
        'Delete temp files
        Try
            If IO.Directory.Exists(gUserSettingsPath & "temp") Then
                Dim di As New IO.DirectoryInfo(gUserSettingsPath & "temp")
                For Each fi As IO.FileInfo In di.GetFiles
                    If Not arfileNames.Contains(fi.FullName) Then
                        Try
                            IO.File.Delete(fi.FullName)
                        Catch ex As Exception
                            'file may be locked/in use, do nothing.
                        End Try
                    End If
                Next
            End If
            If IO.Directory.Exists(gPrimaryAppPath & "temp") Then
                Dim di As New IO.DirectoryInfo(gPrimaryAppPath & "temp")
                For Each fi As IO.FileInfo In di.GetFiles
                    If Not arfileNames.Contains(fi.FullName) Then
                        Try
                            IO.File.Delete(fi.FullName)
                        Catch ex As Exception
                            'file may be locked/in use, do nothing.
                        End Try
                    End If
                Next
            End If
        Catch exIO As IO.IOException
            'directory might not exist, do nothing.
        End Try
    End Sub
    ''' <summary>
    ''' This private overload reports problems with message boxes instead of eMsg. The checks run in
    ''' this order: missing object, TemplateID 0, RTF load failure, missing file. The first check
    ''' that fails stops printing, and the load error text is discarded.
    ''' </summary>
    Private Function ValidateTemplate(ByRef oTemplate As Template) As Boolean
        Dim data As New DataSet
        Dim eMsg As String = ""
        If oTemplate Is Nothing Then
            MsgBox("Template is missing.  Printing has been cancelled.", vbExclamation, "Missing Template")
            Return False
        ElseIf oTemplate.TemplateID = 0 Then
            MsgBox("Template is missing.  Printing has been cancelled.", vbExclamation, "Missing Template")
            Return False
        ElseIf Not oTemplate.LoadRTFDocument(eMsg) Then
            MsgBox("Template (" & oTemplate.Name & ") failed to load.  Printing has been cancelled.", vbExclamation, "Template Failure")
            Return False
        ElseIf Not IO.File.Exists(gUserSettingsPath + "Templates\" + oTemplate.FileName) Then
            MsgBox("Unable to locate and/or download the specified template file.", vbExclamation, "Missing Template")
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Reads Templates.ini, where each line is "filename|version", and finds the first line whose
    ''' trimmed name matches. It returns True only if CDate of the second field equals Version. A
    ''' missing ini file or no matching line returns False, so the caller treats the template as out
    ''' of date.
    ''' </summary>
    Public Function TemplateVersionIsCurrent(ByVal TemplateFileName As String, ByVal Version As Date) As Boolean
        If IO.File.Exists(UnifiedUserSettingsPath.gUnifiedUserSettingsPath + "Templates\Templates.ini") Then
            Dim line As String = ""

            Using sr As New IO.StreamReader(UnifiedUserSettingsPath.gUnifiedUserSettingsPath + "Templates\Templates.ini")
                ' The final ReadLine returns Nothing at end of file. The IsNothing guard skips
                ' that pass before Loop Until ends the loop.
                Do
                    line = sr.ReadLine
                    If IsNothing(line) = False Then
                        Dim params As String() = line.Split("|"c)
                        If params(0).Trim = TemplateFileName.Trim Then
                            ' The version was written with Version.ToString and is read back with
                            ' CDate, so the round trip depends on the current culture. Any
                            ' sub-second part of Version does not survive the text form.
                            If CDate(params(1)) = Version Then
                                sr.Close()
                                Return True
                            Else
                                sr.Close()
                                Return False
                            End If
                        End If
                    End If
                Loop Until line Is Nothing
                sr.Close()
            End Using
        End If
        Return False
    End Function
    ''' <summary>
    ''' Rewrites Templates.ini so that the file name has exactly one entry. Lines for other names
    ''' are copied to tmpTemplates.ini, then the new "name|version" line is added at the end. The
    ''' original is deleted and the temporary file takes its name. If no ini exists yet, a new one
    ''' is created holding only this entry.
    ''' </summary>
    Public Sub UpdateTemplateVersion(ByVal TemplateFileName As String, ByVal Version As Date)
        If IO.File.Exists(UnifiedUserSettingsPath.gUnifiedUserSettingsPath + "Templates\Templates.ini") Then
            Dim line As String = ""
            Dim sw As New IO.StreamWriter(UnifiedUserSettingsPath.gUnifiedUserSettingsPath + "Templates\tmpTemplates.ini")
            Using sr As New IO.StreamReader(UnifiedUserSettingsPath.gUnifiedUserSettingsPath + "Templates\Templates.ini")
                Do
                    line = sr.ReadLine
                    If IsNothing(line) = False Then
                        Dim params As String() = line.Split("|"c)
                        ' Skipping every line with a matching name also removes any duplicate
                        ' entries for this template.
                        If params(0).Trim <> TemplateFileName.Trim Then
                            sw.WriteLine(line)
                        End If
                    End If
                Loop Until line Is Nothing
                sw.WriteLine(TemplateFileName & "|" & Version.ToString)
                ' Both streams must be closed before the Delete and Move below; an open handle on
                ' either file would make those calls fail.
                sw.Close()
                sr.Close()
            End Using

            IO.File.Delete(UnifiedUserSettingsPath.gUnifiedUserSettingsPath + "Templates\Templates.ini")
            IO.File.Move(UnifiedUserSettingsPath.gUnifiedUserSettingsPath + "Templates\tmpTemplates.ini", UnifiedUserSettingsPath.gUnifiedUserSettingsPath + "Templates\Templates.ini")
        Else
            Dim sw As New IO.StreamWriter(UnifiedUserSettingsPath.gUnifiedUserSettingsPath + "Templates\Templates.ini")
            sw.WriteLine(TemplateFileName & "|" & Version.ToString)
            sw.Close()
        End If
    End Sub

    ''' <summary>
    ''' Inserts a logo picture at a Word bookmark. It returns False only when
    ''' InsertPictureAtBookmark fails. A logo that cannot be found inserts nothing and still returns
    ''' True, so the document goes on being built.
    ''' </summary>
    Public Function GetBookmarkedLogo(ByRef doc As Microsoft.Office.Interop.Word.Document, ByRef bkRange As Microsoft.Office.Interop.Word.Range, ByVal paramString As String, ByVal LogoSource As Integer, ByVal bDemoData As Boolean, ByRef erMsg As String)
        'If paramString contains additional info about the management co from which to get the logo, retrieves that value and passes it.
        Dim ClientID As Integer = 0
        ' Takes everything after the first "(" and removes ")" and "]". For example, "[Logo(12)]"
        ' gives "12", so ClientID is 12. "[Logo(12) x]" gives "12 x", which is not numeric, so
        ' ClientID stays 0.
        If paramString.ToString.Contains("(") And paramString.ToString.Contains(")") Then
            Dim sMgmtCoID As String = paramString.ToString.Substring(paramString.ToString.IndexOf("(") + 1).Replace(")", "").Replace("]", "").Trim()
            If IsNumeric(sMgmtCoID) Then
                ClientID = CInt(sMgmtCoID)
            End If
        End If
        'If the LogoSource is 0, retrieve the logo from CO.Logo, else get it from CL.Logo
        Dim FileName As String = ""
        Dim logo As System.Drawing.Bitmap = Nothing
        If bDemoData = True Then
            FileName = "demo_logo.jpg"
            ' In demo mode the image comes from an embedded resource whose name starts with
            ' gAppName, so gAppName must match the resource prefix.
            logo = New System.Drawing.Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName & ".Logo_trans.gif"))
        Else
            ' The file name includes LogoSource, so logos from different sources do not overwrite
            ' each other in PicRecs. A failed lookup is swallowed and leaves logo as Nothing.
            FileName = CStr(LogoSource) & "_logo.jpg"
            Try
                If LogoSource = 0 Then
                    logo = gMgmtCO.Logo
                Else
                    logo = gCore.GetClientLogoFromID(LogoSource)
                End If
            Catch
            End Try
        End If
        'Save the logo as a Jpeg
        If logo IsNot Nothing Then
            ' The PicRecs folder is created on first use. Otherwise any old file with the same
            ' name is removed first; a locked file is left in place.
            If Not IO.Directory.Exists(gUserSettingsPath + "PicRecs") Then
                IO.Directory.CreateDirectory(gUserSettingsPath + "PicRecs")
            Else
                If IO.File.Exists(gUserSettingsPath + "PicRecs\" + FileName) Then
                    Try
                        IO.File.Delete(gUserSettingsPath + "PicRecs\" + FileName)
                    Catch ex As Exception
                        'File may be locked and in use, so ignore error
                    End Try
                End If
            End If
            Try
                ' The logo is copied into a new Bitmap before saving, so the JPEG is written from
                ' a separate image rather than from the source bitmap.
                Dim bmp As New System.Drawing.Bitmap(New System.Drawing.Bitmap(logo))
                bmp.Save(gUserSettingsPath + "PicRecs\" + FileName, Imaging.ImageFormat.Jpeg)
            Catch ex As Exception
                'Unable to save JPeg because original Bitmap might have reached end of life.
                'This used to be caught in a memory exception - now we just won't insert an image and move on.
            End Try
            ' The size passed on is the source logo's width and height. InsertPictureAtBookmark is
            ' called whether or not the save above succeeded.
            If InsertPictureAtBookmark(doc, bkRange, FileName, logo.Width, logo.Height, ClientID) = False Then
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Works like the logo routine, but for a manager's signature. It returns bSaveOK: False when
    ''' the JPEG could not be written, in which case nothing is inserted. It returns True when no
    ''' signature was found.
    ''' </summary>
    Public Function GetBookmarkedManagerSig(ByRef doc As Microsoft.Office.Interop.Word.Document, ByRef bkRange As Microsoft.Office.Interop.Word.Range, ByVal paramString As String, ByVal ManagerID As Integer, ByVal bDemoData As Boolean, ByRef erMsg As String)
        'If paramString contains additional info about the management co from which to get the logo, retrieves that value and passes it.
        Dim ClientID As Integer = 0
        If paramString.ToString.Contains("(") And paramString.ToString.Contains(")") Then
            Dim sMgmtCoID As String = paramString.ToString.Substring(paramString.ToString.IndexOf("(") + 1).Replace(")", "").Replace("]", "").Trim()
            If IsNumeric(sMgmtCoID) Then
                ClientID = CInt(sMgmtCoID)
            End If
        End If

        Dim FileName As String = ""
        Dim sig As System.Drawing.Bitmap = Nothing
        Dim nH As Integer = 0
        Dim nW As Integer = 0
        Dim bSaveOK As Boolean = True

        If bDemoData = True Then
            FileName = "demo_sig.jpg"
            sig = New System.Drawing.Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName & ".RodEOman.gif"))
        Else
            FileName = CStr(ManagerID) & "_sig.jpg"
            Try
                ' The bitmap is built from GetUserSignatureFromID. Any failure, including a
                ' missing signature, leaves sig as Nothing, so this step is skipped.
                sig = New System.Drawing.Bitmap(GetUserSignatureFromID(CInt(xNullFunctions.iNull(ManagerID, 0, True))))
            Catch
            End Try
        End If
        'Save the sig as a Jpeg
        If sig IsNot Nothing Then
            If Not IO.Directory.Exists(gUserSettingsPath + "PicRecs") Then
                IO.Directory.CreateDirectory(gUserSettingsPath + "PicRecs")
            Else
                If IO.File.Exists(gUserSettingsPath + "PicRecs\" + FileName) Then
                    Try
                        IO.File.Delete(gUserSettingsPath + "PicRecs\" + FileName)
                    Catch ex As Exception
                        'File may be locked and in use, so ignore error
                    End Try
                End If
            End If
            Try
                sig.Save(gUserSettingsPath + "PicRecs\" + FileName, Imaging.ImageFormat.Jpeg)
            Catch ex As Exception
                bSaveOK = False
            Finally
                ' Width and height are read before Dispose because a disposed Bitmap can no longer
                ' report them. The insert below uses these saved values.
                nW = sig.Width
                nH = sig.Height
                sig.Dispose()
                'According to the Help documentation, Dispose() does not free the memory, so we have to use Garbage collection
                sig = Nothing
                GCwrap.Collect()
                GCwrap.WaitForPendingFinalizers()
            End Try
            If bSaveOK Then
                If InsertPictureAtBookmark(doc, bkRange, FileName, nW, nH, ClientID) = False Then
                    Return False
                End If
            End If
        End If
        Return bSaveOK
    End Function

    ''' <summary>
    ''' Draws the unit or common area outline on the group's plat image, marks the LocX/LocY point,
    ''' and crops to the outline's rectangle. It then saves the result as a JPEG and inserts it at
    ''' the bookmark. It returns True when the image is skipped or no plat exists.
    ''' </summary>
    Private Function GetBookmarkedPlatImage(ByRef doc As Microsoft.Office.Interop.Word.Document, ByRef bkRange As Microsoft.Office.Interop.Word.Range, ByVal ParamString As String, ByVal LocX As Integer, ByVal LocY As Integer, ByVal GroupCode As String, ByVal GroupID As Integer, ByVal CommonAreaID As Integer, ByVal UnitID As Integer, ByVal ViolationID As Integer, ByVal bDemoData As Boolean, ByRef erMsg As String)
        'If paramString contains additional info about the management co from which to get the logo, retrieves that value and passes it.
        Dim ClientID As Integer = 0
        If ParamString.ToString.Contains("(") And ParamString.ToString.Contains(")") Then
            Dim sMgmtCoID As String = ParamString.ToString.Substring(ParamString.ToString.IndexOf("(") + 1).Replace(")", "").Replace("]", "").Trim()
            If IsNumeric(sMgmtCoID) Then
                ClientID = CInt(sMgmtCoID)
            End If
        End If
        ' Only a unit that has a location (LocX or LocY above 0) is drawn. A unit with no location
        ' is skipped entirely. When UnitID is 0, the image is always drawn.
        If (UnitID > 0 And (LocX > 0 Or LocY > 0)) Or (UnitID = 0) Then
            Dim FileName As String
            Dim platImg As System.Drawing.Bitmap = Nothing
            Dim PolyDef As String = ""
            If bDemoData = True Then
                FileName = "demo_vplat.jpg"
                platImg = New System.Drawing.Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName & ".vPlat.bmp"))
                ' PolyDef holds an optional "0|" or "1|" prefix, where "1|" means an ellipse,
                ' followed by "x,y" points separated by "|". The demo string has five points.
                PolyDef = "0|42,22|41,28|44,50|81,50|83,21"
            Else
                ' The file name joins group, unit and violation, so each combination gets its own
                ' image file.
                FileName = xNullFunctions.iNull(GroupCode, 0, True) & "_" & GroupID & "_" & xNullFunctions.iNull(UnitID, 0, True) & "_" & ViolationID & "_plat.jpg"
                Dim bmp As System.Drawing.Bitmap = GetGroupPlatFromID(GroupID)
                If bmp IsNot Nothing Then
                    platImg = New System.Drawing.Bitmap(bmp)
                    ' A unit outline takes priority over a common area outline. The second
                    ' argument to GetPolyDataFromID is 0 for a unit and 1 for a common area.
                    If UnitID > 0 Then
                        PolyDef = GetPolyDataFromID(UnitID, 0)
                    ElseIf CommonAreaID > 0 Then
                        PolyDef = GetPolyDataFromID(CommonAreaID, 1)
                    Else
                        PolyDef = ""
                    End If
                End If
            End If
            If platImg IsNot Nothing Then
                Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(platImg)
                Dim bRoundPoly As Boolean = False
                Dim PolyPoints() As System.Drawing.Point = Nothing
                Dim r As New System.Drawing.Rectangle
                If PolyDef <> "" Then
                    If PolyDef.StartsWith("1|") Then
                        bRoundPoly = True
                    End If
                    If PolyDef.StartsWith("0|") Or PolyDef.StartsWith("1|") Then
                        PolyDef = PolyDef.Substring(2)
                    End If
                    Dim Points() As String = PolyDef.Split("|"c)
                    ' The array grows by one element for each point. The demo's five pairs give
                    ' five Points, ending at (83,21).
                    For i As Integer = 0 To Points.Length - 1
                        Dim p() As String = Points(i).Split(","c)
                        Dim pn As New System.Drawing.Point(CInt(p(0)), CInt(p(1)))
                        If PolyPoints Is Nothing Then
                            ReDim PolyPoints(0)
                        Else
                            ReDim Preserve PolyPoints(PolyPoints.Length)
                        End If
                        PolyPoints(PolyPoints.Length - 1) = pn
                    Next
                    ' The rectangle from GetPolyRect gives both the ellipse bounds and the crop
                    ' area below.
                    r = GetPolyRect(PolyPoints, platImg)
                    If PolyPoints.Length > 0 Then
                        If bRoundPoly = True Then
                            ' The fill is blue at alpha 50 out of 255, so the plat stays visible
                            ' under it. The outline is a 2-pixel black line.
                            g.FillEllipse(New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(50, 0, 0, 255)), r)
                            g.DrawEllipse(New System.Drawing.Pen(System.Drawing.Color.Black, 2), r)
                        Else
                            g.FillPolygon(New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(50, 0, 0, 255)), PolyPoints)
                            g.DrawPolygon(New System.Drawing.Pen(System.Drawing.Color.Black, 2), PolyPoints)
                        End If
                    End If
                End If
                PaintThisBlip(g, LocX, LocY, True)

                Dim imgTrimmed As System.Drawing.Bitmap = Nothing
                ' Comparing with Nothing tests for an empty Rectangle. With no PolyDef, r keeps
                ' its default value and the whole plat is cloned instead of cropped.
                If r <> Nothing Then
                    imgTrimmed = New System.Drawing.Bitmap(r.Width, r.Height)
                    ' Pixels are copied one at a time from the offset r.X, r.Y. GetPixel outside
                    ' the bitmap throws, and nothing here catches it, so r must lie inside
                    ' platImg.
                    For iRow As Integer = 0 To imgTrimmed.Width - 1
                        For iCol As Integer = 0 To imgTrimmed.Height - 1
                            imgTrimmed.SetPixel(iRow, iCol, platImg.GetPixel(iRow + r.X, iCol + r.Y))
                        Next iCol
                    Next iRow
                Else
                    imgTrimmed = CType(platImg.Clone, Bitmap)
                End If

                If Not IO.Directory.Exists(gUserSettingsPath + "PicRecs") Then
                    IO.Directory.CreateDirectory(gUserSettingsPath + "PicRecs")
                Else
                    ' This delete has no Try, unlike the logo and signature routines, so a locked
                    ' file throws out of this function.
                    If IO.File.Exists(gUserSettingsPath + "PicRecs\" & FileName) Then IO.File.Delete(gUserSettingsPath + "PicRecs\" & FileName)
                End If
                Try
                    If imgTrimmed IsNot Nothing Then
                        imgTrimmed.Save(gUserSettingsPath + "PicRecs\" + FileName, Imaging.ImageFormat.Jpeg)
                    End If
                Catch
                    'Unable to save Plat file for some reason, so suppress and move on
                End Try
                ' The cropped width and height are passed on, so the inserted picture is sized to
                ' the outline rather than to the whole plat.
                If InsertPictureAtBookmark(doc, bkRange, FileName, imgTrimmed.Width, imgTrimmed.Height, ClientID) = False Then
                    Return False
                End If
            End If
        End If
        Return True
    End Function

End Module
