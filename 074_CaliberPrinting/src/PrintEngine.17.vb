' Supplies template loading and validation, plus text builders for assessment documents, inside
' PrintEngine. Templates come from the LoadTemplate stored procedure: LoadTemplate caches them per
' ID in mDicTemplates, while ValidateEDTemplate queries afresh, loads the template's RTF document
' and checks that the file exists under the user settings Templates folder. Three of the text
' builders take parallel pipe-delimited lists, join entry i of each list into one line or block,
' and substitute a bracketed placeholder when the data is empty. Each PrintEngine method here
' wraps its body in the same timing pattern: MethodTimeLogger.Enter, a stopwatch, Fault and
' rethrow on error, and Log with elapsed milliseconds in Finally. A nested TempFileHandler names a
' unique .rtf file in a temp folder and writes RTF text to it on demand.
Imports CaliberData
Imports System.IO
Imports System.Reflection
Imports AlmeVo.xNullFunctions
Imports SharedObjects
Imports Common_Objects
Imports ThirdPartyPrinting
Imports AlmeVo
Imports Reports
Imports CustomFieldCalculations
Imports Printing.CustomFieldMigration
Imports EmailLibrary
Imports EmailFactory
Imports Arc.Classes
Imports LoggingService

Partial Public Class PrintEngine

    ''' <summary>
    ''' Returns the template for TemplateID, querying the database only on the first request for
    ''' that ID and serving later requests from mDicTemplates. The result is cached even when it is
    ''' Nothing, so an ID that returned no rows, or whose query failed, keeps returning Nothing
    ''' without another query.
    ''' </summary>
    Private Function LoadTemplate(TemplateID As Integer) As Template
        ' Enter, the stopwatch, the Fault-and-rethrow catch and the Finally Log form the timing
        ' wrapper that the other PrintEngine methods here repeat; Log runs whether the body
        ' returns or throws.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Print Engine", False)
        With Me
            Dim swMethodTimer As Stopwatch
            swMethodTimer = Stopwatch.StartNew()
            Try
                Dim oTemplate As Template = Nothing
                If Not mDicTemplates.ContainsKey(TemplateID) Then
                    Dim eMsg As String = ""
                    Dim ds As New DataSet
                    ' When SelectFill returns False, the message in eMsg is not passed on, and the
                    ' method goes on to cache and return Nothing.
                    If Globals.DT.SelectFill("EXEC LoadTemplate " & iNull(TemplateID, 1, True), "Templates", ds, eMsg) Then
                        ' If several rows come back, each one builds a Template and the last one
                        ' is kept.
                        For Each dr As DataRow In ds.Tables("Templates").Rows
                            oTemplate = New Template(dr, SharedObjects.Globals.gUsr)
                        Next
                    End If
                    ' Add is reached only when the key is absent, so it cannot meet a duplicate
                    ' key within this call.
                    mDicTemplates.Add(TemplateID, oTemplate)
                Else
                    oTemplate = mDicTemplates(TemplateID)
                End If
                Return oTemplate
            Catch ex As Exception
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                swMethodTimer.Stop()
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), swMethodTimer.ElapsedMilliseconds, "Shared.Print Engine")
            End Try
        End With
    End Function

#Region "Global Assessment Doc Stuff"

    ''' <summary>
    ''' Seven status-callback signatures share one shape, a percent complete and a status text; none
    ''' of them is raised in this file.
    ''' </summary>
    Public Delegate Sub PrintAndTransmitDocuments_StatusChangedEventHandler(percent As Decimal, status As String)
    Public Delegate Sub TransmitDocuments_StatusChangedEventHandler(percent As Decimal, status As String)
    Public Delegate Sub ProcessMergeDocuments_StatusChangedEventHandler(percent As Decimal, status As String)
    Public Delegate Sub SaveDocuments_StatusChangedEventHandler(percent As Decimal, status As String)
    Public Delegate Sub GenerateDocuments_StatusChangedEventHandler(percent As Decimal, status As String)
    Public Delegate Sub MergeDocuments_StatusChangedEventHandler(percent As Decimal, status As String)
    Public Delegate Sub MarkSuccessfulDocuments_StatusChangedEventHandler(percent As Decimal, status As String)

#End Region

    ''' <summary>
    ''' Loads the template for TemplateID fresh from the database, bypassing the mDicTemplates
    ''' cache, makes sure its RTF document is available and confirms the file exists on disk.
    ''' Results come back through the ByRef arguments: TemplateRow receives the first returned row,
    ''' FullTemplatePath the expected local path, and eMsg a user-facing message whenever False is
    ''' returned.
    ''' </summary>
    Public Function ValidateEDTemplate(TemplateID As Integer, ByRef TemplateRow As DataRow, ByRef FullTemplatePath As String, ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Print Engine", False)
        With Me
            Dim swMethodTimer As Stopwatch
            swMethodTimer = Stopwatch.StartNew()
            Try
                ' This inner catch turns any exception in the validation steps into a False return
                ' with the exception message in eMsg, so callers see failures through the return
                ' value rather than as exceptions.
                Try
                    Dim ds As New DataSet
                    Dim oTemplate As Common_Objects.Template = Nothing

                    Dim sSQL As String = ""

                    sSQL = "EXEC LoadTemplate " & iNull(TemplateID, 1, True)
                    If Not Globals.DT.SelectFill(sSQL, "Templates", ds, eMsg) Then
                        Return False
                    End If

                    ' Only the first row is used; with no rows, TemplateRow stays as the caller
                    ' passed it and oTemplate stays Nothing.
                    For Each dr As DataRow In ds.Tables("Templates").Rows
                        TemplateRow = dr
                        oTemplate = New Common_Objects.Template(dr, SharedObjects.Globals.gUsr)
                        Exit For
                    Next

                    '2.  if RTF processing is required,download the file -- has to be done regardless of preview
                    If Not oTemplate Is Nothing Then
                        If Not oTemplate.LoadRTFDocument(eMsg) Then
                            Return False
                        End If
                    Else
                        eMsg = "The selected template does not exist.  Please try again."

                        Return False
                    End If

                    '2a.  now validate the file
                    Dim repPath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                    ' The settings path is joined without adding a separator, so it must already
                    ' end in a backslash. The path is assigned before the existence check, so the
                    ' caller receives it even when False is returned.
                    FullTemplatePath = repPath & "Templates\" & oTemplate.FileName 'DIR 19628 Temporary Fix

                    If Not File.Exists(FullTemplatePath) Then
                        'user notification
                        eMsg = "Unable to locate and/or download the specified template file."

                        Return False
                    End If

                    Return True
                Catch ex As Exception
                    eMsg = ex.Message

                    Return False
                End Try
            Catch ex As Exception
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                swMethodTimer.Stop()
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), swMethodTimer.ElapsedMilliseconds, "Shared.Print Engine")
            End Try
        End With
    End Function

    ''' <summary>
    ''' Finds the custom field code whose Code equals bmkName, ignoring case, and returns its
    ''' CurrentValue. The first match wins, and an empty string comes back when nothing matches or
    ''' arCFC is empty. The For Each casts every element of arCFC to CustomFieldCode, so an element
    ''' of any other type throws.
    ''' </summary>
    Private Function GetEDValue(bmkName As String, arCFC As ArrayList) As String
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Print Engine", False)
        With Me
            Dim swMethodTimer As Stopwatch
            swMethodTimer = Stopwatch.StartNew()
            Try
                'get the current value for the ed name
                For Each cfc As CustomFieldCode In arCFC
                    If cfc.Code.ToLower = bmkName.ToLower Then
                        Return cfc.CurrentValue
                    End If
                Next

                Return ""
            Catch ex As Exception
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                swMethodTimer.Stop()
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), swMethodTimer.ElapsedMilliseconds, "Shared.Print Engine")
            End Try
        End With
    End Function

    ''' <summary>
    ''' Returns an empty string only when diff is exactly zero; any other diff, negative included,
    ''' yields the collection sentence with balance, required and diff each formatted as currency.
    ''' diff is used as given and is not recomputed from required and balance.
    ''' </summary>
    Private Function GetWCDiffStatement(diff As Decimal, required As Decimal, balance As Decimal) As String
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Print Engine", False)
        With Me
            Dim swMethodTimer As Stopwatch
            swMethodTimer = Stopwatch.StartNew()
            Try
                If diff = 0 Then
                    Return ""
                Else
                    Return "The current working capital balance " & FormatCurrency(balance) & " is less that the required working capital amount " & FormatCurrency(required) & ".  Please collect " & FormatCurrency(diff) & " from Purchaser at closing."
                End If
            Catch ex As Exception
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                swMethodTimer.Stop()
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), swMethodTimer.ElapsedMilliseconds, "Shared.Print Engine")
            End Try
        End With
    End Function

    ''' <summary>
    ''' Builds the regular assessments text from three parallel pipe-delimited lists, where entry i
    ''' of name, amount and freq forms one line. For example, name Dues|Reserve, amount 100|25 and
    ''' freq Monthly|Monthly give Dues (Monthly) = $100, then a tab-indented line Reserve (Monthly)
    ''' = $25, then a blank line and a total of 125 formatted as currency.
    ''' </summary>
    Private Function GetRegularAssmts(name As String, amount As String, freq As String) As String
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Print Engine", False)
        With Me
            Dim swMethodTimer As Stopwatch
            swMethodTimer = Stopwatch.StartNew()
            Try
                Dim statement As String = ""

                Dim names() As String = name.Split("|"c)
                Dim amounts() As String = amount.Split("|"c)
                ' amount and freq must have at least as many entries as name; otherwise indexing
                ' throws, and the wrapper logs and rethrows the exception.
                Dim freqs() As String = freq.Split("|"c)

                Dim total As Decimal = 0

                'build the statement
                For i As Integer = 0 To names.Length - 1
                    If statement = "" Then
                        statement = names(i) & " (" & freqs(i) & ") = $" & amounts(i)
                    Else
                        statement = statement & vbCrLf & vbTab & names(i) & " (" & freqs(i) & ") = $" & amounts(i)
                    End If

                    ' The amount text is printed exactly as passed in; only the running total goes
                    ' through decNull.
                    total = total + decNull(amounts(i), 0, True, Nothing)
                Next

                ' A single entry gets no total line. An empty name still splits into one empty
                ' entry, so the loop builds a stub line that the placeholder then replaces.
                If names.Length > 1 Then
                    statement = statement & vbCrLf & vbCrLf & "Total regular assessments are:  " & FormatCurrency(total) & "."
                ElseIf name = "" Then
                    statement = "[no regular assessments]"
                End If

                Return statement
            Catch ex As Exception
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                swMethodTimer.Stop()
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), swMethodTimer.ElapsedMilliseconds, "Shared.Print Engine")
            End Try
        End With
    End Function

    ''' <summary>
    ''' Lists violations one per line as a short date, the number in parentheses, the category, a
    ''' dash and the item, reading entry i of each pipe-delimited list. Only vdate is checked for
    ''' emptiness. number, cat and item need at least as many entries as vdate, and every date entry
    ''' must convert with CDate, or the exception is logged and rethrown.
    ''' </summary>
    Private Function GetViolations(vdate As String, number As String, cat As String, item As String) As String
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Print Engine", False)
        With Me
            Dim swMethodTimer As Stopwatch
            swMethodTimer = Stopwatch.StartNew()
            Try
                Dim violation As String = ""

                Dim vdates() As String = vdate.Split("|"c)
                Dim numbers() As String = number.Split("|"c)
                Dim cats() As String = cat.Split("|"c)
                Dim items() As String = item.Split("|"c)

                If vdate <> "" Then
                    For i As Integer = 0 To vdates.Length - 1
                        If violation = "" Then
                            ' CDate parses with the current culture and ToShortDateString formats
                            ' in that culture, so the printed date can differ in form from the
                            ' input text.
                            violation = CDate(vdates(i)).ToShortDateString & " (" & numbers(i) & ") " & cats(i) & " - " & items(i)
                        Else
                            violation = violation & vbCrLf & CDate(vdates(i)).ToShortDateString & " (" & numbers(i) & ") " & cats(i) & " - " & items(i)
                        End If
                    Next
                Else
                    violation = "[no violations]"
                End If

                Return violation
            Catch ex As Exception
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                swMethodTimer.Stop()
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), swMethodTimer.ElapsedMilliseconds, "Shared.Print Engine")
            End Try
        End With
    End Function

    ''' <summary>
    ''' Builds one insurance block per carrier from parallel pipe-delimited lists: name and type on
    ''' one line, then contact and phone each on a tab-indented line. Carriers after the first are
    ''' separated by a blank line and their name line is tab-indented too, while the first carrier's
    ''' name line is not. An empty name gives the placeholder; contact, phone and itype need at
    ''' least as many entries as name.
    ''' </summary>
    Private Function GetInsurance(name As String, contact As String, phone As String, itype As String) As String
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Print Engine", False)
        With Me
            Dim swMethodTimer As Stopwatch
            swMethodTimer = Stopwatch.StartNew()
            Try
                Dim statement As String = ""

                Dim names() As String = name.Split("|"c)
                Dim contacts() As String = contact.Split("|"c)
                Dim phones() As String = phone.Split("|"c)
                Dim types() As String = itype.Split("|"c)

                If name <> "" Then
                    For i As Integer = 0 To names.Length - 1
                        If statement = "" Then
                            statement = names(i) & " (" & types(i) & ")" & vbCrLf & vbTab & contacts(i) & vbCrLf & vbTab & phones(i)
                        Else
                            statement = statement & vbCrLf & vbCrLf & vbTab & names(i) & " (" & types(i) & ")" & vbCrLf & vbTab & contacts(i) & vbCrLf & vbTab & phones(i)
                        End If
                    Next
                Else
                    statement = "[no insurance]"
                End If

                Return statement
            Catch ex As Exception
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                swMethodTimer.Stop()
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), swMethodTimer.ElapsedMilliseconds, "Shared.Print Engine")
            End Try
        End With
    End Function

    ''' <summary>
    ''' Only sets bCancelled and stops no work itself, so it takes effect only where that flag is
    ''' checked.
    ''' </summary>
    Public Sub CancelOperation()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Print Engine", False)
        With Me
            Dim swMethodTimer As Stopwatch
            swMethodTimer = Stopwatch.StartNew()
            Try
                bCancelled = True
            Catch ex As Exception
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                swMethodTimer.Stop()
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), swMethodTimer.ElapsedMilliseconds, "Shared.Print Engine")
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Maps a field name ending in _short, _long or _time, matched ignoring case, to the
    ''' corresponding date modifier and puts the name without the suffix into sDataField. For
    ''' example, Closing_short gives ShortDate and Closing. The checks run in this order and the
    ''' first suffix that matches wins.
    ''' </summary>
    Private Sub SetDateModifierAndField(sField As String, ByRef sDataField As String, ByRef eDateModifier As Enums.DateModifiers)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Print Engine", False)
        With Me
            Dim swMethodTimer As Stopwatch
            swMethodTimer = Stopwatch.StartNew()
            Try
                If sField.ToLower.EndsWith("_short") Then
                    eDateModifier = Enums.DateModifiers.eModifier_ShortDate
                    ' 6 is the length of _short, and 5 below is the length of _long and of _time,
                    ' so only the suffix is cut off.
                    sDataField = sField.Substring(0, sField.Length - 6)

                    Exit Sub

                ElseIf sField.ToLower.EndsWith("_long") Then
                    eDateModifier = Enums.DateModifiers.eModifier_LongDate
                    sDataField = sField.Substring(0, sField.Length - 5)

                    Exit Sub

                ElseIf sField.ToLower.EndsWith("_time") Then
                    eDateModifier = Enums.DateModifiers.eModifier_TimeOnly
                    sDataField = sField.Substring(0, sField.Length - 5)

                    Exit Sub
                ElseIf sField.ToLower = "problemtime" Or sField.ToLower = "hearingtime" Then
                    eDateModifier = Enums.DateModifiers.eModifier_TimeOnly
                End If
            Catch ex As Exception
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                swMethodTimer.Stop()
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), swMethodTimer.ElapsedMilliseconds, "Shared.Print Engine")
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Names a unique temporary RTF file under the user settings temp folder. The constructor only
    ''' builds the path, and nothing is written until TryCreateFile runs.
    ''' </summary>
    Private Class TempFileHandler
        ReadOnly sUserSettingsPath As String
        ReadOnly sFullPath As String
        ReadOnly Property FullPath As String
            Get
                Return Me.sFullPath
            End Get
        End Property

        Public Sub New()
            ' A new GUID per instance keeps each handler's file name distinct.
            Dim sFileName As String = $"{Guid.NewGuid.ToString}.rtf"
            ' The settings path is joined to temp without a separator, in the same way that
            ' ValidateEDTemplate builds its Templates path.
            sUserSettingsPath = $"{StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath}temp"
            sFullPath =
                    sUserSettingsPath +
                    "\" +
                    sFileName
        End Sub

        ''' <summary>
        ''' Creates the temp folder if it is missing, then writes sRtfDoc to FullPath, replacing any
        ''' existing file. Despite the name, IO errors are not caught and reach the caller.
        ''' </summary>
        Public Sub TryCreateFile(sRtfDoc As String)
            If Not Directory.Exists(sUserSettingsPath) Then
                Directory.CreateDirectory(sUserSettingsPath)
            End If

            File.WriteAllText(FullPath, sRtfDoc)
        End Sub
    End Class
End Class
