' Helpers for the print engine. They load a record's picture captions and IDs, test whether a
' template field code sits inside an RTF table, and turn raw field data into RTF-ready text. Field
' data is first reformatted for date codes, then escaped, line breaks become \par, and selected
' characters are swapped for hex escapes. It is then wrapped in the field's prefix and suffix, or
' replaced by its blank text. Every method except RtfText is timed by MethodTimeLogger: Enter at
' the start, a stopwatch, and Log in Finally.
Imports System.Text.RegularExpressions
Imports System.Reflection
Imports DevExpress.Pdf
Imports System.Text
Imports CaliberData.Classes
Imports AlmeVo
Imports AlmeVo.Enums
Imports LoggingService
Imports SharedObjects.Functions


Partial Public Class PrintEngine
    ''' <summary>
    ''' Returns Picture entries holding only caption and ID. Arcitem records are read through the
    ''' LoadArcPictures stored procedure. Every other type is queried from PicsAndRecs. Errors
    ''' inside either branch are caught, and the list is returned as filled so far, which may be
    ''' empty.
    ''' </summary>
    Private Function GetPictureList(ByVal typ As AlmeVo.Enums.ObjectTypes, ByVal tfc As Common_Objects.TemplateFieldCode, ByVal ID As Integer) As List(Of Common_Objects.Picture)
        ' Log sits in Finally, so the elapsed time is recorded on a normal return, an early return
        ' and a rethrown exception alike.
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Print Engine", False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim x = New List(Of Common_Objects.Picture)
            If typ = ObjectTypes.Arcitem Then
                Try
                    ' ArrayList.ToArray(Type) produces a typed OleDbParameter array carrying the
                    ' single @ArcItemID input parameter.
                    Dim param As OleDb.OleDbParameter() = New ArrayList From {BuildParam.BuildParam(OleDb.OleDbType.Integer, ID, "@ArcItemID", ParameterDirection.Input, 0)}.ToArray(GetType(OleDb.OleDbParameter))
                    Dim ds As New DataSet
                    Dim error_msg As String = ""
                    ' A failed stored procedure fill returns the empty list without logging, and
                    ' so does any exception in this branch, because its Catch is empty.
                    If Not DT.ExecuteSPFill("[LoadArcPictures]", param, "Pics", ds, error_msg) Then Return x
                    For Each row As DataRow In ds.Tables("Pics").Rows
                        Dim pic As New Common_Objects.Picture
                        pic.Caption = xNullFunctions.sNull(row("DocTitle"), 0, True)
                        pic.ID = xNullFunctions.iNull(row("DocumentID"), 0, True)
                        x.Add(pic)
                    Next
                Catch ex As Exception
                End Try
            Else
                Try
                    Dim top As String = ""
                    Dim orderby As String = " ORDER BY DateCreated"
                    Dim ds As New DataSet
                    Dim error_msg As String = ""
                    Dim sql As String = ""
                    ' An ItemCount of zero or less adds no TOP clause, so every matching row is
                    ' returned. For example, ItemCount 3 yields "SELECT TOP 3 Caption, PicRecID
                    ' ...".
                    If tfc.ItemCount > 0 Then top = " TOP " & tfc.ItemCount
                    ' ItemOrder 1 sorts newest first. Any other value keeps the oldest-first
                    ' default.
                    If tfc.ItemOrder = 1 Then
                        orderby = " ORDER BY DateCreated DESC"
                    End If
                    ' Only non-deleted rows with PicRecType 0 are selected. RefType is 0 when typ
                    ' is JobResults and 1 for every other non-Arcitem type.
                    sql = "SELECT" & top & " Caption, PicRecID FROM PicsAndRecs WHERE PicRecType = 0 AND IsDeleted = 0 AND RefID = " & xNullFunctions.iNull(ID, 1, True) & " AND RefType = " & IIf(typ = ObjectTypes.JobResults, 0, 1) & orderby
                    ' The Boolean returned by SelectFill is not checked. If no Images table is
                    ' created, the loop below throws, and the inner Catch logs it and returns the
                    ' list as it stands.
                    DT.SelectFill(sql, "Images", ds, error_msg)
                    For Each row As DataRow In ds.Tables("Images").Rows
                        Dim pic As New Common_Objects.Picture
                        pic.Caption = xNullFunctions.sNull(row("Caption"), 0, True)
                        pic.ID = xNullFunctions.iNull(row("PicRecID"), 0, True)
                        x.Add(pic)
                    Next
                Catch ex As Exception
                    MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
                End Try
            End If
            Return x
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function
    Private Function GetPlatImage(ByVal typ As AlmeVo.Enums.ObjectTypes, ByVal bin As Byte(), ByVal LocX As Integer, ByVal LocY As Integer, ByVal RefID As Integer, ByVal RefType As AlmeVo.Enums.ObjectTypes) As Byte()
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Print Engine", False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim JguID As Integer = 0
            Dim ArcItemID As Integer = 0
            Dim plateImage As Byte() = bin
            ' JobResults treats RefID as JguID. Job uses RefType to decide: Arc stores RefID in
            ' JguID, Jgu stores it in ArcItemID, and any other RefType leaves both at 0.
            Select Case typ
                Case ObjectTypes.JobResults
                    JguID = RefID
                Case ObjectTypes.Job
                    Select Case RefType
                        Case ObjectTypes.Arc
                            JguID = RefID
                        Case ObjectTypes.Jgu
                            ArcItemID = RefID
                    End Select
            End Select

            ' With neither ID set and typ not Job, the input bytes are returned directly.
            ' Otherwise plateImage is returned, which is assigned from bin.
            If JguID <= 0 AndAlso ArcItemID <= 0 AndAlso typ <> ObjectTypes.Job Then
                Return bin
            End If
            Return plateImage
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function
    Public Function IsFieldCodeInsideATable(ByVal rtf As String, ByVal tfc As Common_Objects.TemplateFieldCode) As Boolean
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Print Engine", False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Builds the tagged form of the code by inserting hidden RTF text (\v ... \v0) before
            ' its last character. For example, Code "[Name]" with ID 7 becomes "[Name\v fc:7\v0]".
            ' An empty Code makes Insert throw, which ends in False.
            Dim fc As String = tfc.Code.Insert(tfc.Code.Length - 1, "\v " & "fc:" & tfc.ID & "\v0")
            Dim idx1 As Integer = rtf.IndexOf(fc)
            Dim idx2, idx3 As Integer
            If idx1 = -1 Then Return False
            ' The first \cell after the field ends its cell. If there is no \cell, \nestcell is
            ' tried, and with neither present the field is not in a table.
            idx2 = rtf.IndexOf("\cell", idx1)
            If idx2 = -1 Then idx2 = rtf.IndexOf("\nestcell", idx1)
            If idx2 = -1 Then Return False
            idx3 = rtf.IndexOf("\trowd", idx1)
            ' The field counts as inside a table when no \trowd starts a new row before that cell
            ' end. A \trowd first means the field lies outside and a later table follows.
            If idx3 = -1 Or idx3 > idx2 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Any exception yields False without a Fault entry, unlike most methods here.
            Return False
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function
    ''' <summary>
    ''' Same test as the String overload, searching the builder in place with SB_IndexOf instead of
    ''' converting it to a string. That search compares characters ordinally, while
    ''' String.IndexOf(String) uses culture-sensitive comparison.
    ''' </summary>
    Public Function IsFieldCodeInsideATable(ByVal rtf As StringBuilder, ByVal tfc As Common_Objects.TemplateFieldCode) As Boolean
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Print Engine", False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim fc As String = tfc.Code.Insert(tfc.Code.Length - 1, "\v " & "fc:" & tfc.ID & "\v0")
            Dim idx1 As Integer = SB_IndexOf(rtf, fc)
            Dim idx2, idx3 As Integer
            If idx1 = -1 Then Return False
            idx2 = SB_IndexOf(rtf, "\cell", idx1)
            If idx2 = -1 Then idx2 = SB_IndexOf(rtf, "\nestcell", idx1)
            If idx2 = -1 Then Return False
            idx3 = SB_IndexOf(rtf, "\trowd", idx1)
            If idx3 = -1 Or idx3 > idx2 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function

    ''' <summary>
    ''' Plain text made safe to place inside RTF: backslashes and braces are escaped, so a picture
    ''' caption such as "Fence {north}" prints as written and cannot break the group around it.
    ''' </summary>
    Private Shared Function RtfText(ByVal text As String) As String
        ' The backslash is replaced first. If braces were escaped first, the backslashes added for
        ' them would then be doubled.
        Return text.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")
    End Function

    ''' <summary>
    ''' Ordinal, character-by-character search that returns the first match at or after startIndex,
    ''' or -1. The builder is not modified despite ByRef. The cost grows with builder length times
    ''' value length.
    ''' </summary>
    Public Function SB_IndexOf(ByRef sb As StringBuilder, value As String, Optional startIndex As Integer = 0) As Integer
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Print Engine", False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' A startIndex outside 0 to Length - 1 gives -1, so an empty builder always gives -1.
            If startIndex < 0 OrElse startIndex >= sb.Length Then
                Return -1
            End If
            Dim valueLen As Integer = value.Length
            ' When value is longer than the rest of the builder, lastPossibleStart falls below
            ' startIndex, the loop never runs, and -1 is returned. An empty value matches at
            ' startIndex. Example: sb "ab\cell" with value "\cell" fails at 0 and 1 and returns 2.
            Dim lastPossibleStart As Integer = sb.Length - valueLen
            For pos As Integer = startIndex To lastPossibleStart
                Dim match As Boolean = True
                For i As Integer = 0 To valueLen - 1
                    If sb(pos + i) <> value(i) Then
                        match = False
                        Exit For
                    End If
                Next
                If match Then Return pos
            Next
            Return -1
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function

    Private Function HandleSpecialFieldCodes(ByVal fieldcode As String, ByVal data As String) As String
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Print Engine", False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' The comparison ignores case, so "Password1" also goes through DECRYPT64. Every other
            ' code returns data unchanged.
            Select Case fieldcode.ToLower
                Case "password", "password1", "password2"
                    Return DECRYPT64(data)
                Case Else
                    Return data
            End Select
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function
    Private Function GetRecipientDataRow(ByVal t As Common_Objects.Template, ByVal pr As Common_Objects.PrintRecipient) As System.Data.DataRow
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Print Engine", False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' The recipient type selects the table in t.PrintData: Contacts, ClientContacts or
            ' Vendors. The first row whose RefID and RefType both equal the recipient's is
            ' returned. Any other type returns Nothing.
            Select Case pr.RecipientType
                Case ObjectTypes.Contact
                    For Each row As DataRow In t.PrintData.Tables("Contacts").Rows
                        ' And evaluates both iNull calls on every row. A missing table makes
                        ' Tables(name) return Nothing, and the loop's exception is logged and
                        ' rethrown.
                        If xNullFunctions.iNull(row("RefID"), 0, True) = pr.RecipientID And xNullFunctions.iNull(row("RefType"), 0, True) = pr.RecipientType Then Return row
                    Next
                Case ObjectTypes.ClientContact
                    For Each row As DataRow In t.PrintData.Tables("ClientContacts").Rows
                        If xNullFunctions.iNull(row("RefID"), 0, True) = pr.RecipientID And xNullFunctions.iNull(row("RefType"), 0, True) = pr.RecipientType Then Return row
                    Next
                Case ObjectTypes.Vendor
                    For Each row As DataRow In t.PrintData.Tables("Vendors").Rows
                        If xNullFunctions.iNull(row("RefID"), 0, True) = pr.RecipientID And xNullFunctions.iNull(row("RefType"), 0, True) = pr.RecipientType Then Return row
                    Next
                Case Else
                    Return Nothing
            End Select
            Return Nothing 'something is fudged here, but we'll fall through with this since we don't know what to do if we didn't find a ClientContact record.
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function
    Private Function CleanedAndParameterizedFieldCodeData(ByVal data As String, ByVal tfc As Common_Objects.TemplateFieldCode) As String
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Print Engine", False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Backslashes and braces are escaped first because a bare \ would start a control word
            ' and a bare { or } in the data would open or close an RTF group.
            Dim charList() = {"\", "{", "}"}
            Dim prefix As String = ""
            ' Matching is exact and case-sensitive, brackets included. HearingDate and HearingTime
            ' return at once, so their output is not escaped and gets no prefix, suffix or blank
            ' text. CurrentDate ignores data, writes today's date in long US form, and continues
            ' through the steps below.
            Select Case tfc.Code
                Case "[HearingDate]"
                    Dim dateValue As Date = xNullFunctions.dNull(data, 0, True)
                    Return dateValue.ToShortDateString
                Case "[HearingTime]"
                    Dim dateValue As Date = xNullFunctions.dNull(data, 0, True)
                    Return dateValue.ToShortTimeString
                Case "[CurrentDate]"
                    Dim dateValue As Date = Date.Today
                    data = dateValue.ToString("MMMM d, yyyy", System.Globalization.CultureInfo.GetCultureInfo("en-US"))
            End Select
            For idx As Integer = 0 To charList.Length - 1
                data = data.Replace(charList(idx), "\" & charList(idx))
            Next
            ' vbNewLine is replaced first so a CR LF pair becomes one \par instead of two.
            data = data.Replace(vbNewLine, "\par ").Replace(vbCr, "\par ").Replace(vbLf, "\par ")
            ' Runs after escaping, so the backslashes in the hex escapes it inserts are not
            ' doubled.
            data = ReplaceSpecialCharactersBecauseMicrosoftWordBarfsOnThese(data)
            ' The wrapping applies only when tfc.ID converts to True, which for a number means any
            ' non-zero value. Prefix, suffix and blank text are added unescaped, so they can carry
            ' RTF control words.
            If tfc.ID Then
                If Not data = "" Then
                    If tfc.CRBeforePrefix Then
                        prefix = prefix & "\par "
                    End If
                    If Not tfc.Prefix = "" Then
                        prefix = prefix & tfc.Prefix
                    End If
                    If tfc.CRAfterPrefix Then
                        prefix = prefix & "\par "
                    End If
                    If Not prefix = "" Then
                        ' Example: data "555" with Prefix "Tel: " and only CRAfterSuffix set gives
                        ' "Tel: 555\par ". With CRBeforePrefix also set, it gives "\par Tel:
                        ' 555\par ".
                        data = prefix & data
                    End If
                    If tfc.CRBeforeSuffix Then
                        data = data + "\par "
                    End If
                    If Not tfc.Suffix = "" Then
                        data = data + tfc.Suffix
                    End If
                    If tfc.CRAfterSuffix Then
                        data = data + "\par "
                    End If
                Else
                    ' Empty data is replaced wholly by BlankText. No prefix or suffix is added.
                    data = tfc.BlankText
                End If
            End If
            Return data
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function
    Private Function ReplaceSpecialCharactersBecauseMicrosoftWordBarfsOnThese(ByVal data As String) As String
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Print Engine", False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Each character becomes an RTF \' escape followed by two hex digits.
            data = data.Replace("©", "\'a9")
            data = data.Replace("®", "\'ae")
            data = data.Replace("…", "\'85")  'ellipses
            data = data.Replace("‘", "\'91")  'open single quote
            data = data.Replace("’", "\'92")  'close single quote
            data = data.Replace(Chr(147), "\'93")  'open double quote
            data = data.Replace(Chr(148), "\'94")  'close double quote
            data = data.Replace("™", "\'99")
            data = data.Replace("â€""", "\endash ")
            Return data
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function

    Private Function GetTemplate(TemplateID As Integer) As Common_Objects.Template
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Print Engine", False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Linear search of the templates collection. With duplicate IDs the first match wins,
            ' and an unknown ID returns Nothing, which callers must handle.
            For Each t In templates
                If t.TemplateID = TemplateID Then Return t
            Next
            Return Nothing
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function

End Class
