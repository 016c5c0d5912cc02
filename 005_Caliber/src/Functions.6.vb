' Shared helpers for forms and data: locking the input controls in a control tree, saving and
' restoring grid column order, turning a DataSet into an XmlDocument, database lookups for
' recipients, contact credentials, usernames, phone types and change logs, and formatting text,
' phone numbers and mail-matrix email lists. The column-order saver and both loaders share one
' format. It is a single line in gUserSettingsPath & name & ".ini" made of name|index pairs joined
' by commas, so the loaders only understand what the saver writes. GetItemIDFromRecipientID,
' GenerateUIDPasswordForContact, ValidateUsernameUniqueness and GetPhoneTypeID report a failed
' call as zero or False, while LoadAPIChangeLog returns its DataSet whatever happened.
Imports System.Data.OleDb
Imports System.Net.Mail
Imports DevExpress.XtraEditors
Imports System.IO
Imports CommonClasses
Imports DevExpress.XtraTreeList
Imports System.Security.Cryptography
Imports System.Reflection
Imports System.Xml
Imports AlmeVo
Imports AlmeVo.Enums
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraCharts
Imports DevExpress.Utils
Imports ControlsLib

Partial Module Functions

    ''' <summary>
    ''' Locks the recognised inputs under topCTL, handling each control by the first type test in
    ''' the chain that it matches. Text boxes, multi-line boxes and grids become ReadOnly; the other
    ''' listed types are disabled. ExcludedCtl is honoured only for TextBox, DJTextBox, Button and
    ''' DJButton, so an excluded control of any other type is still locked.
    ''' </summary>
    Public Sub RecurseReadonlyControlsDX(ByRef topCTL As Control, ByRef ExcludedCtl As Control)

        For Each ctl As Control In topCTL.Controls
            If TypeOf ctl Is TextBox Then
                If ctl IsNot ExcludedCtl Then DirectCast(ctl, TextBox).ReadOnly = True
            ElseIf TypeOf ctl Is DJTextBox Then
                If ctl IsNot ExcludedCtl Then DirectCast(ctl, DJTextBox).ReadOnly = True
            ElseIf TypeOf ctl Is CheckBox Then
                DirectCast(ctl, CheckBox).Enabled = False
            ElseIf TypeOf ctl Is TGCheckBox Then
                DirectCast(ctl, TGCheckBox).Enabled = False
            ElseIf TypeOf ctl Is RadioButton Then
                DirectCast(ctl, RadioButton).Enabled = False
            ElseIf TypeOf ctl Is BMRadioButton Then
                DirectCast(ctl, BMRadioButton).Enabled = False
            ElseIf TypeOf ctl Is DateTimePicker Then
                DirectCast(ctl, DateTimePicker).Enabled = False
            ElseIf TypeOf ctl Is BMDatePicker Then
                DirectCast(ctl, BMDatePicker).Enabled = False
            ElseIf TypeOf ctl Is CheckedListBox Then
                DirectCast(ctl, CheckedListBox).Enabled = False
            ElseIf TypeOf ctl Is TGCheckedListBox Then
                DirectCast(ctl, TGCheckedListBox).Enabled = False
            ElseIf TypeOf ctl Is ListBox Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is TGListBox Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is BMMultiLineTextBox Then
                DirectCast(ctl, BMMultiLineTextBox).ReadOnly = True
            ElseIf TypeOf ctl Is DataGridView Then
                DirectCast(ctl, DataGridView).ReadOnly = True
            ElseIf TypeOf ctl Is DJDataGridView Then
                DirectCast(ctl, DJDataGridView).ReadOnly = True
            ElseIf TypeOf ctl Is DJWindowsDataGridView Then
                DirectCast(ctl, DJWindowsDataGridView).ReadOnly = True
            ElseIf TypeOf ctl Is ComboBox Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is BMComboBox Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is LinkLabel Then
                DirectCast(ctl, LinkLabel).Enabled = False
            ElseIf TypeOf ctl Is DJLinkLabel Then
                DirectCast(ctl, DJLinkLabel).Enabled = False
            ElseIf TypeOf (ctl) Is DevExpress.XtraEditors.RadioGroup Then
                DirectCast(ctl, RadioGroup).Enabled = False
            ElseIf TypeOf (ctl) Is DevExpress.XtraEditors.PictureEdit Then
                DirectCast(ctl, PictureEdit).Enabled = False
            ElseIf TypeOf ctl Is Button Then
                If ctl IsNot ExcludedCtl Then ctl.Enabled = False
            ElseIf TypeOf ctl Is DJButton Then
                If ctl IsNot ExcludedCtl Then ctl.Enabled = False
            ElseIf TypeOf ctl Is NumericUpDown Then
                DirectCast(ctl, NumericUpDown).Enabled = False
            ElseIf TypeOf ctl Is DJNumericUpDown Then
                DirectCast(ctl, DJNumericUpDown).Enabled = False
            ElseIf ctl.Controls.Count > 0 Then
                RecurseReadonlyControlsDX(ctl, ExcludedCtl)
            ElseIf TypeOf ctl Is Label Then

            End If
        Next

    End Sub
    ''' <summary>
    ''' Locks inputs like the DX version but covers only standard WinForms types. A DataGridView is
    ''' left fully editable here, unlike in the other two overloads.
    ''' </summary>
    Public Sub RecurseReadonlyControls(ByRef topCTL As Control, ByRef arExcluded As ArrayList)

        For Each ctl As Control In topCTL.Controls
            ' The exclusion test wraps the recursion branch as well, so an excluded container
            ' shields its whole subtree from being locked.
            If Not arExcluded.Contains(ctl) Then
                If TypeOf ctl Is TextBox Then
                    DirectCast(ctl, TextBox).ReadOnly = True
                ElseIf TypeOf ctl Is CheckBox Then
                    DirectCast(ctl, CheckBox).Enabled = False
                ElseIf TypeOf ctl Is RadioButton Then
                    DirectCast(ctl, RadioButton).Enabled = False
                ElseIf TypeOf ctl Is DateTimePicker Then
                    DirectCast(ctl, DateTimePicker).Enabled = False
                ElseIf TypeOf ctl Is CheckedListBox Then
                    DirectCast(ctl, CheckedListBox).Enabled = False
                ElseIf TypeOf ctl Is ListBox Then
                    ctl.Enabled = False
                ElseIf TypeOf ctl Is DataGridView Then

                ElseIf TypeOf ctl Is ComboBox Then
                    ctl.Enabled = False
                ElseIf TypeOf ctl Is LinkLabel Then
                    DirectCast(ctl, LinkLabel).Enabled = False
                ElseIf TypeOf ctl Is Button Then
                    ctl.Enabled = False
                ElseIf TypeOf ctl Is NumericUpDown Then
                    DirectCast(ctl, NumericUpDown).Enabled = False
                ElseIf ctl.Controls.Count > 0 Then
                    RecurseReadonlyControls(ctl, arExcluded)
                ElseIf TypeOf ctl Is Label Then
                    'nothing
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Does not recurse: only direct children of topCTL change, and controls inside panels or group
    ''' boxes keep their state. A DataGridView is disabled here rather than made ReadOnly.
    ''' </summary>
    Public Sub RecurseReadonlyControls(ByRef topCTL As Control)
        For Each ctl As Control In topCTL.Controls
            If TypeOf ctl Is TextBox Then
                DirectCast(ctl, TextBox).ReadOnly = True
            ElseIf TypeOf ctl Is CheckBox Then
                DirectCast(ctl, CheckBox).Enabled = False
            ElseIf TypeOf ctl Is RadioButton Then
                DirectCast(ctl, RadioButton).Enabled = False
            ElseIf TypeOf ctl Is DateTimePicker Then
                DirectCast(ctl, DateTimePicker).Enabled = False
            ElseIf TypeOf ctl Is CheckedListBox Then
                DirectCast(ctl, CheckedListBox).Enabled = False
            ElseIf TypeOf ctl Is ListBox Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is DataGridView Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is ComboBox Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is LinkLabel Then
                DirectCast(ctl, LinkLabel).Enabled = False
            ElseIf TypeOf ctl Is Button Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is NumericUpDown Then
                DirectCast(ctl, NumericUpDown).Enabled = False
            End If
        Next
    End Sub


    ''' <summary>
    ''' Writes the grid's columns in collection order as one line; for example, columns A at
    ''' position 1 and B at position 0 give "A|1,B|0". FileMode.Create overwrites any earlier file.
    ''' Column names must not contain a comma or a bar, since the loaders split on both.
    ''' </summary>
    Public Sub SaveToolboxColumnSettings(ByVal ToolBoxName As String, ByVal dg As DJDataGridView)
        Dim filestream As New FileStream(gUserSettingsPath & ToolBoxName & ".ini", FileMode.Create)
        Dim streamWriter As New StreamWriter(filestream)
        Dim str As String = ""
        For Each col As DataGridViewColumn In dg.Columns
            ' A non-empty str always holds at least one pair, so the empty test correctly tells
            ' whether a separator is needed.
            If str = "" Then
                'first column does not have a comma
                str = col.Name & "|" & col.DisplayIndex
            Else
                str = str & "," & col.Name & "|" & col.DisplayIndex
            End If
        Next

        streamWriter.Write(str)
        streamWriter.Flush()
        streamWriter.Close()
        filestream.Close()
    End Sub
    ''' <summary>
    ''' Reads only the first line and does nothing when the file is missing or that line is empty.
    ''' Pairs are applied in file order. Each DisplayIndex assignment shifts the other columns, so
    ''' the final order comes from the last assignments.
    ''' </summary>
    Public Sub LoadToolboxColumnSettings(ByVal ToolBoxName As String, ByRef dg As DJDataGridView)
        If IO.File.Exists(gUserSettingsPath & ToolBoxName & ".ini") Then
            Dim filestream As New FileStream(gUserSettingsPath & ToolBoxName & ".ini", FileMode.Open)
            Dim reader As New StreamReader(filestream)
            Dim line As String = reader.ReadLine
            reader.Close()
            'line should have column names and DisplayIndex seperated by a comma with a | for column name and DisplayIndex
            'if window has only two columns the string would be 
            'FirstColumnName|0,SecondColumnName|1
            If line <> "" Then
                Dim cols() As String = line.Split(",")
                For i As Integer = 0 To cols.Length - 1
                    Dim info() As String = cols(i).Split("|")
                    If info.Length = 2 Then
                        ' Pairs that name a missing column or give an index not below the column
                        ' count are skipped. Pairs that do not split into exactly two parts are
                        ' skipped by the check above.
                        If dg.Columns(info(0).Trim) IsNot Nothing And xNullFunctions.iNull(info(1), 0, True) < dg.Columns.Count Then
                            dg.Columns(info(0).Trim).DisplayIndex = xNullFunctions.iNull(info(1), 0, True)
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the same file format as the DataGridView loader but sets VisibleIndex on a DevExpress
    ''' GridView. This lets a file saved from a DJDataGridView restore the order of same-named
    ''' columns here.
    ''' </summary>
    Public Sub LoadToolboxColumnSettings(ByVal ToolBoxName As String, ByRef gv As GridView)

        If IO.File.Exists(gUserSettingsPath & ToolBoxName & ".ini") Then
            Dim filestream As New FileStream(gUserSettingsPath & ToolBoxName & ".ini", FileMode.Open)
            Dim reader As New StreamReader(filestream)
            Dim line As String = reader.ReadLine
            reader.Close()
            'line should have column names and DisplayIndex seperated by a comma with a | for column name and DisplayIndex
            'if window has only two columns the string would be 
            'FirstColumnName|0,SecondColumnName|1
            If line <> "" Then
                Dim cols() As String = line.Split(",")
                For i As Integer = 0 To cols.Length - 1
                    Dim info() As String = cols(i).Split("|")
                    If info.Length = 2 Then
                        ' With 5 columns, a pair "Name|7" is ignored, while "Name|4" moves that
                        ' column to the last visible slot.
                        If gv.Columns.Item(info(0).Trim) IsNot Nothing And xNullFunctions.iNull(info(1), 0, True) < gv.Columns.Count Then
                            gv.Columns.Item(info(0).Trim).VisibleIndex = xNullFunctions.iNull(info(1), 0, True)
                        End If
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Serializes ds with its inline schema into a string, parses that string into an XmlDocument,
    ''' then inserts an XML 1.0 utf-8 declaration ahead of the root element.
    ''' </summary>
    Public Function DatasetXML(ByVal ds As DataSet) As System.Xml.XmlDocument
        Dim Doc As New System.Xml.XmlDocument
        Dim strWriter As New StringWriter()
        Dim xmlDestWriter As New XmlTextWriter(strWriter)
        Dim xmlString As String
        ' This assignment changes the caller's DataSet, and the new Namespace stays in place after
        ' the function returns.
        ds.Namespace = "www.vendor.example/caliber"
        ds.WriteXml(xmlDestWriter, XmlWriteMode.WriteSchema)
        xmlString = strWriter.ToString()
        Doc.LoadXml(xmlString)

        ' An empty standalone argument leaves the standalone attribute out of the declaration.
        Dim xmlDeclaration As XmlDeclaration = Doc.CreateXmlDeclaration("1.0", "utf-8", "")
        Doc.InsertBefore(xmlDeclaration, Doc.DocumentElement)
        Return Doc
    End Function

    ''' <summary>
    ''' Maps a recipient to the item it belongs to and sets ItemType to match. Clients and vendors
    ''' pass their own ID through. A contact resolves to one non-deleted linked unit account, picked
    ''' with TOP 1 when several exist. For any other RecipientType, ItemType keeps the caller's
    ''' value and the result is 0.
    ''' </summary>
    Public Function GetItemIDFromRecipientID(ByVal RecipientID As Integer, ByVal RecipientType As AlmeVo.Enums.UserTypes, ByRef ItemType As AlmeVo.Enums.ObjectTypes) As Integer
        Dim sErr As String = ""
        Dim ItemID As Integer = 0
        Dim sql As String = ""
        Select Case RecipientType
            Case UserTypes.Contact
                ItemType = ObjectTypes.UnitAccount
                sql = "SELECT TOP 1 UnitAccountID FROM LinkContactToUnitAccount WHERE ContactID = " & xNullFunctions.iNull(RecipientID, 1, True) & " AND IsDeleted = 0"
                ' A zero result means no link was found or the query failed; callers cannot tell
                ' these two cases apart.
                If Not DT.SelectScalarInteger(sql, ItemID, sErr) Then
                    ItemID = 0
                End If

            Case UserTypes.Client
                ItemType = ObjectTypes.Client
                ItemID = RecipientID
            Case UserTypes.Vendor
                ItemType = ObjectTypes.Vendor
                ItemID = RecipientID
        End Select
        Return ItemID
    End Function

    ''' <summary>
    ''' Fills Username, Password and encrPassword from the first row returned by the
    ''' GenerateUIDPWDForContact procedure. encrPassword is always derived from the returned plain
    ''' password. If the call fails or returns no rows, the ByRef arguments are left untouched and
    ''' the result is False.
    ''' </summary>
    Public Function GenerateUIDPasswordForContact(ByVal ContactID As Integer, ByVal Person1or2 As Integer, ByRef Username As String, ByRef Password As String, ByRef encrPassword As String) As Boolean
        'Calls a stored procedure that returns a user name and password based upon various rules, so random passwords are no longer needed.
        Dim ds As DataSet = New DataSet
        Dim sErr As String = ""
        Dim sql As String = ""
        sql = "EXEC GenerateUIDPWDForContact " & xNullFunctions.iNull(ContactID, 1, True) & ", " & xNullFunctions.iNull(Person1or2, 1, True)
        If DT.SelectFill(sql, "Contacts", ds, sErr) Then
            For Each myRow As DataRow In ds.Tables("Contacts").Rows
                Username = xNullFunctions.sNull(myRow("Username"), 0, True)
                Password = xNullFunctions.sNull(myRow("Password"), 0, True)
                encrPassword = SharedObjects.Functions.ENCRYPT64(Password)
                ' Returning inside the loop means only the first row is used.
                Return True
            Next
        End If
        Return False
    End Function

    Public Function ValidateUsernameUniqueness(ByVal RefType As Integer, ByVal RefID As Integer, ByVal username As String, Optional ByRef suggestion As String = "") As Boolean

        Dim sErr As String = ""
        Dim arParams As ArrayList = New ArrayList
        Dim myCommand As OleDbParameter()
        Dim ret As Boolean = False

        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, RefType, "@RefType", ParameterDirection.Input, 0))
        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, RefID, "@RefID", ParameterDirection.Input, 0))
        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, username, "@Username", ParameterDirection.Input, 200))
        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Boolean, ret, "@IsGood", ParameterDirection.Output, 0))
        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, suggestion, "@Suggestion", ParameterDirection.Output, 200))

        ' The order of the Add calls above fixes each parameter's position in this array, so
        ' reordering them breaks the reads at indexes 3 and 4.
        myCommand = arParams.ToArray(GetType(OleDbParameter))

        If DT.ExecuteSP("ValidateUsernameUniqueness", myCommand, sErr) Then
            ret = xNullFunctions.bNull(myCommand(3).Value, 0, True)
            suggestion = xNullFunctions.sNull(myCommand(4).Value, 0, True)
        Else
            ret = False
            suggestion = ""
        End If

        Return ret


    End Function

    ''' <summary>
    ''' Runs GetAPIChangeLog for the table name and ID and fills a table named after tablename. The
    ''' DataSet is returned even if the call failed and sErr is discarded, so callers should check
    ''' that the table exists before reading it.
    ''' </summary>
    Public Function LoadAPIChangeLog(ByVal tablename As String, ByVal ID As Integer) As DataSet
        Dim ds As New DataSet
        Dim sErr As String = ""
        Dim Sql As String = ""
        Sql = "EXEC GetAPIChangeLog " & xNullFunctions.sNull(tablename, 1, True) & ", " & xNullFunctions.iNull(ID, 1, True)
        DT.SelectFill(Sql, tablename, ds, sErr)
        Return ds
    End Function

    ''' <summary>
    ''' Turns spaces into underscores, then keeps only ASCII digits (48-57), upper-case letters
    ''' (65-90), lower-case letters (97-122) and underscores (95). For example, "Unit #4 B" becomes
    ''' "Unit_#4_B" and then "Unit_4_B". Accented letters and other characters outside these ranges
    ''' are dropped.
    ''' </summary>
    Public Function CleanText(ByVal txt As String) As String
        Dim ret As String = ""
        txt = txt.Replace(" ", "_")
        For i As Integer = 0 To txt.Length - 1
            Dim ch As String = txt.Substring(i, 1)
            Dim code As Integer = Asc(ch)
            If (code >= 48 And code <= 57) Or (code >= 65 And code <= 90) Or (code >= 97 And code <= 122) Or (code = 95) Then
                ret = ret & ch
            End If
        Next

        Return ret

    End Function

    ''' <summary>
    ''' Returns a phone of type typ for a LetterContact or a Contact, and an empty string for any
    ''' other object. A LetterContact is first turned into a new Contact that carries only its
    ''' ContactID.
    ''' </summary>
    Public Function GetPhoneNumberFromType(ByVal cnt As Object, ByVal typ As String, Optional ByVal NameOption As AlmeVo.Enums.NameOptions = 0) As String
        Dim s As String = ""

        Dim ctl As CommonClasses.Contact = Nothing


        If TypeOf cnt Is Common_Objects.LetterContact Then
            ctl = New CommonClasses.Contact(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr))
            ctl.ContactID = DirectCast(cnt, Common_Objects.LetterContact).ContactID
        ElseIf TypeOf cnt Is CommonClasses.Contact Then
            ctl = DirectCast(cnt, CommonClasses.Contact)
        Else
            Return ""
        End If


        For Each p As CommonClasses.Phone In ctl.Phones
            ' The type names are compared case-insensitively. A phone with NameOption NotSet
            ' matches any requested NameOption.
            If p.PhoneTypeName.ToLower = typ.ToLower And (p.NameOption = NameOption Or p.NameOption = AlmeVo.Enums.NameOptions.NotSet) Then
                ' The first matching primary phone wins at once; otherwise the first match seen is
                ' kept. For example, a non-primary match followed by a primary one returns the
                ' primary phone.
                If p.IsPrimary Then
                    Return p.ToString
                ElseIf s = "" Then
                    s = p.ToString
                End If
            End If
        Next

        Return s
    End Function

    ''' <summary>
    ''' Keeps only digits and commas, then treats everything after the first comma as the extension.
    ''' The remaining digit count decides the split. For example, "(212) 555-1234,89" gives area
    ''' "212", number "555-1234" and extension "89". Always returns True, even when the input could
    ''' not be split.
    ''' </summary>
    Public Function ParsePhoneNumber(ByVal pn As String, ByRef AreaCode As String, ByRef Number As String, ByRef Extension As String) As Boolean
        Dim s As String = ""
        Dim alphas() As String = New String() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", ","}

        AreaCode = ""
        Number = ""
        Extension = ""
        For i As Integer = 0 To pn.Length - 1
            If alphas.Contains(pn.Substring(i, 1)) Then
                s = s & pn.Substring(i, 1)
            End If
        Next

        If s.Contains(",") Then
            ' Any later commas stay inside Extension, because only the first comma is used to
            ' split.
            Extension = s.Substring(s.IndexOf(",") + 1)
            s = s.Substring(0, s.IndexOf(","))
        End If

        ' Seven digits carry no area code. Ten digits use a three-digit area code. Eleven digits
        ' use a four-digit one, so "12125551234" gives area "1212" and number "555-1234".
        If s.Length = 7 Then
            Number = s.Substring(0, 3) & "-" & s.Substring(3)
        ElseIf s.Length = 10 Then
            AreaCode = s.Substring(0, 3)
            Number = s.Substring(3, 3) & "-" & s.Substring(6)
        ElseIf s.Length = 11 Then
            AreaCode = s.Substring(0, 4)
            Number = s.Substring(4, 3) & "-" & s.Substring(7)
        Else
            ' For any other length, Number holds the original unfiltered input and AreaCode stays
            ' empty; for example, "555-1234 x12" keeps 9 digits and lands here.
            Number = pn
        End If

        Return True

    End Function


    ''' <summary>
    ''' PhoneTypeName is always set to typ, whether or not the type exists. The ID reaches the
    ''' caller only through PhoneTypeID, which is handed to the scalar lookup, and the result is
    ''' True only when that lookup reports success.
    ''' </summary>
    Public Function GetPhoneTypeID(ByVal typ As String, ByRef PhoneTypeID As Integer, ByRef PhoneTypeName As String) As Boolean
        PhoneTypeName = typ
        Dim sErr As String = ""

        Dim sql As String = "SELECT PhoneTypeID FROM PhoneTypes WHERE PhoneType = " & xNullFunctions.sNull(typ, 1, True)
        Dim ret As Boolean = False
        If DT.SelectScalarInteger(sql, PhoneTypeID, sErr) Then
            ret = True
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Joins the addresses flagged UseInMailMatrix with "; ", giving "first; second" for two
    ''' flagged addresses and an empty string when none are flagged.
    ''' </summary>
    Public Function GetMMEmails(ByVal c As CommonClasses.Contact) As String
        Dim s As String = ""
        For Each ea As CommonClasses.EmailAddress In c.EmailAddresses
            If ea.UseInMailMatrix Then
                If s = "" Then
                    s = ea.Email
                Else
                    s = s & "; " & ea.Email
                End If
            End If
        Next
        Return s

    End Function

    ''' <summary>
    ''' Builds a new Contact that carries only lc's ContactID and joins its flagged addresses the
    ''' same way.
    ''' </summary>
    Public Function GetMMEmails(ByVal lc As Common_Objects.LetterContact) As String

        Dim s As String = ""
        Dim c As New CommonClasses.Contact(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr))
        c.ContactID = lc.ContactID
        For Each ea As CommonClasses.EmailAddress In c.EmailAddresses
            If ea.UseInMailMatrix Then
                If s = "" Then
                    s = ea.Email
                Else
                    s = s & "; " & ea.Email
                End If
            End If
        Next
        Return s

    End Function

    ''' <summary>
    ''' Loads the client contact's addresses before joining them. The error text from the load is
    ''' ignored, so after a failed load the join uses whatever the collection holds.
    ''' </summary>
    Public Function GetMMEmails(ByVal cc As CommonClasses.ClientContact) As String
        Dim s As String = ""
        Dim sErr As String = ""
        cc.LoadEmailAddresses(sErr)
        For Each ea As CommonClasses.EmailAddress In cc.EmailAddresses
            If ea.UseInMailMatrix Then
                If s = "" Then
                    s = ea.Email
                Else
                    s = s & "; " & ea.Email
                End If
            End If
        Next
        Return s

    End Function
End Module
