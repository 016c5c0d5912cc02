' Exercises the import library's value handling on in-memory tables: single transforms applied to
' one source string, a destination column that joins several transform results through a template,
' phone number splitting, the sheet options that pick header and data rows, combo lookups that
' turn a source value into a lookup table ID, and the test-data viewer form. Each test configures
' Transform and Column objects directly rather than loading a saved definition, then checks one
' returned string or the resulting table. Tr is the shared factory that builds a transform of a
' given type and lets a lambda set only the fields that type reads.
Imports DataImport
Imports Xunit

Public Class ImportParsingTests

    ''' <summary>
    ''' Sets the transform type first, then runs the optional lambda on the new object; with no
    ''' lambda the transform keeps its defaults.
    ''' </summary>
    Private Shared Function Tr(type As Globals.TransformTypes, Optional configure As Action(Of Transform) = Nothing) As Transform
        Dim t As New Transform With {.TransformType = type}
        If configure IsNot Nothing Then configure(t)
        Return t
    End Function

    ''' <summary>
    ''' Each row is (transform, input, expected output) for the theory below. Expected dates and
    ''' decimals are produced with ToShortDateString and ToString under the current culture, so they
    ''' match the culture the tests run in rather than fixed text.
    ''' </summary>
    Public Shared ReadOnly Property Transforms As TheoryData(Of Transform, String, String)
        Get
            Dim inv = Globalization.CultureInfo.InvariantCulture
            Return New TheoryData(Of Transform, String, String) From {
                {Tr(Globals.TransformTypes.SplitByDelimiter, Sub(t)
                                                                  ' Sections count from 1: "A,B,C" splits into A, B
                                                                  ' and C, and section 2 is "B".
                                                                  t.Delimiter = "," : t.SectionCount = 3 : t.UseSectionNumber = 2
                                                              End Sub), "A,B,C", "B"},
                {Tr(Globals.TransformTypes.SplitByDelimiter, Sub(t)
                                                                  ' Section 3 is asked for, but "A,B" has only two
                                                                  ' sections; the expected result is the whole input,
                                                                  ' unchanged.
                                                                  t.Delimiter = "," : t.SectionCount = 5 : t.UseSectionNumber = 3
                                                              End Sub), "A,B", "A,B"},
                {Tr(Globals.TransformTypes.SplitByPosition, Sub(t)
                                                                 ' StartIndex counts from 1: from position 3 of
                                                                 ' "AB1234CD", 4 characters give "1234".
                                                                 t.StartIndex = 3 : t.CharacterCount = 4
                                                             End Sub), "AB1234CD", "1234"},
                {Tr(Globals.TransformTypes.SplitByPosition, Sub(t)
                                                                 ' "AB1" holds only one character from position 3,
                                                                 ' fewer than the 4 asked for; the expected result is
                                                                 ' an empty string, not the partial "1".
                                                                 t.StartIndex = 3 : t.CharacterCount = 4
                                                             End Sub), "AB1", ""},
                {Tr(Globals.TransformTypes.Regex, Sub(t)
                                                       ' A named group is placed into OutputFormat by
                                                       ' writing its name in parentheses, so "(last),
                                                       ' (first)" swaps the two captured words and adds a
                                                       ' comma.
                                                       t.RegExExpression = "(?<first>\w+) (?<last>\w+)" : t.OutputFormat = "(last), (first)"
                                                   End Sub), "Ann Lee", "Lee, Ann"},
                {Tr(Globals.TransformTypes.SplitAsDate, Sub(t)
                                                             ' Indexes are 1-based positions in the digit string:
                                                             ' month from position 1, day from 3 and, with
                                                             ' FourDigitYear set, a four-digit year from 5, so
                                                             ' "12312023" reads as month 12, day 31, year 2023.
                                                             t.MonthIndex = 1 : t.DayIndex = 3 : t.YearIndex = 5 : t.FourDigitYear = True
                                                         End Sub), "12312023", New Date(2023, 12, 31).ToShortDateString},
                {Tr(Globals.TransformTypes.SplitAsDate, Sub(t)
                                                             ' Month 13 and the letters in the day position make
                                                             ' this input unreadable as a date; the expected text
                                                             ' is the short-date form of the first day of the
                                                             ' year 2000.
                                                             t.MonthIndex = 1 : t.DayIndex = 3 : t.YearIndex = 5
                                                         End Sub), "13xx99", New Date(2000, 1, 1).ToShortDateString},
                {Tr(Globals.TransformTypes.NoTransform, Sub(t)
                                                             ' With InsertDecimals and 2 places, the last two
                                                             ' digits become the fraction: "12345" becomes
                                                             ' 123.45, written with the current culture's decimal
                                                             ' separator.
                                                             t.InsertDecimals = True : t.DecimalPlaces = 2
                                                         End Sub), "12345", (123.45).ToString()}
            }
        End Get
    End Property

    <Theory, MemberData(NameOf(Transforms))>
    Public Sub ATransformCutsTheSourceValueAsConfigured(t As Transform, input As String, expected As String)
        Assert.Equal(expected, t.ProcessThroughTransform(input))
    End Sub

    <Theory>
    <InlineData("Col1_Output-Col2_Output", "AB-12")>
    <InlineData("output", "12")>
    <InlineData("", "12")>
    Public Sub TheCompletedOutputJoinsTheTransformResults(template As String, expected As String)
        ' The template names each transform's result by its source column plus "_Output": Col1
        ' gives "AB" (positions 1 and 2 of "AB-xx") and Col2 gives "12", joined by the template's
        ' "-". With a template that names no result, or none at all, only the Col2 result "12" is
        ' expected.
        Dim table As New DataTable
        table.Columns.Add("Col1") : table.Columns.Add("Col2")
        Dim row = table.Rows.Add("AB-xx", "12")
        Dim dest As New Column With {.TransformCompleteOutput = template}
        ' Only Col1 is listed as a source column, yet the Col2 value still reaches the output, so
        ' each transform reads the cell named by its own SourceCol.
        dest.SourceCols.Add(New Column With {.SystemColName = "Col1"})
        dest.DestinationTransforms.Add(Tr(Globals.TransformTypes.SplitByPosition, Sub(t)
                                                                                      t.SourceCol = New Column With {.SystemColName = "Col1"} : t.StartIndex = 1 : t.CharacterCount = 2
                                                                                  End Sub))
        dest.DestinationTransforms.Add(Tr(Globals.TransformTypes.NoTransform, Sub(t) t.SourceCol = New Column With {.SystemColName = "Col2"}))
        Assert.Equal(expected, dest.GetDisplayDataForThisColumn(row))
    End Sub

    <Theory>
    <InlineData("555-1234", "", "555-1234", "")>
    <InlineData("(555) 123-4567,89", "555", "123-4567", "89")>
    <InlineData("1 555 123 4567", "1555", "123-4567", "")>
    <InlineData("12-34", "", "12-34", "")>
    Public Sub PhoneNumbersSplitIntoAreaCodeNumberAndExtension(input As String, area As String, number As String, ext As String)
        Dim a = "", n = "", x = ""
        Assert.True(Globals.ParsePhoneNumber(input, a, n, x))
        Assert.Equal({area, number, ext}, {a, n, x})
    End Sub

    ''' <summary>
    ''' The sheet has a header row followed by four data rows. With no row options all four data
    ''' rows stay; rows 2 to 3 keep the second and third data rows; ignoring the last 1 row drops
    ''' the final pair.
    ''' </summary>
    <Theory>
    <InlineData(False, 0, 0, False, 0, "c d|e f|g h|i j")>
    <InlineData(True, 2, 3, False, 0, "e f|g h")>
    <InlineData(False, 0, 0, True, 1, "c d|e f|g h")>
    Public Sub TheSheetOptionsPickTheHeaderAndTheDataRows(specific As Boolean, fromRow As Integer, toRow As Integer, ignoreLast As Boolean, lastRows As Integer, expected As String)
        Dim t As New DataTable("Sheet")
        t.Columns.Add("F1") : t.Columns.Add("F2")
        For Each pair In {"Unit No,Owner Name", "c,d", "e,f", "g,h", "i,j"}
            t.Rows.Add(pair.Split(","c))
        Next
        t.AcceptChanges()
        Dim def As New ImportDefinition
        def.ConfigureTableBasedOnOptions(True, 1, 2, specific, fromRow, toRow, ignoreLast, lastRows, t)
        ' The header row's text becomes the column names with spaces turned into underscores, and
        ' that row is no longer among the data rows.
        Assert.Equal({"Unit_No", "Owner_Name"}, t.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Assert.Equal(expected, String.Join("|", t.Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1))))
    End Sub

    ''' <summary>
    ''' Two accounts share prior number 4711, under clients 1 and 2; the row carries ClientID 2, so
    ''' the expected ID is 20, which shows the match is limited to the row's client.
    ''' </summary>
    <Fact>
    Public Sub APriorAccountNumberIsLookedUpAmongTheAccountsOfTheRowsClient()
        Dim accounts As New DataTable("UnitAccounts")
        accounts.Columns.Add("UnitAccountID", GetType(Integer)) : accounts.Columns.Add("PriorAccountNumber", GetType(Integer)) : accounts.Columns.Add("ClientID", GetType(Integer))
        accounts.Rows.Add(10, 4711, 1) : accounts.Rows.Add(20, 4711, 2)
        Dim table As New DataTable
        table.Columns.Add("Acct") : table.Columns.Add("ClientID", GetType(Integer))
        Dim row = table.Rows.Add("4711", 2)
        ' ComboTableDataField is the field matched against the source value and ComboTableIDField
        ' the field whose value is returned, as text.
        Dim col As New Column With {.IsCombo = True, .ComboTableName = "UnitAccounts", .ComboTableDataField = "PriorAccountNumber", .ComboTableIDField = "UnitAccountID", .ComboTable = accounts}
        col.SourceCols.Add(New Column With {.SystemColName = "Acct"})
        Assert.Equal("20", col.GetDataForThisColumn(row))
    End Sub

    ''' <summary>
    ''' Code 42 belongs to a box of client 7 while the row carries client 5; the lookup is still
    ''' expected to find box 3, and the row's ClientID must stay 5 afterwards.
    ''' </summary>
    <Fact>
    Public Sub ALockboxCodeKeepsTheClientTheRowAlreadyCarries()
        Dim boxes As New DataTable("LockBoxes")
        boxes.Columns.Add("LockBoxID", GetType(Integer)) : boxes.Columns.Add("LockBoxCode", GetType(Integer)) : boxes.Columns.Add("ClientID", GetType(Integer))
        boxes.Rows.Add(3, 42, 7)
        Dim table As New DataTable
        table.Columns.Add("Code") : table.Columns.Add("ClientID", GetType(Integer))
        Dim row = table.Rows.Add("42", 5)
        Dim col As New Column With {.IsCombo = True, .ComboTableName = "LockBoxes", .ComboTableDataField = "LockBoxCode", .ComboTableIDField = "LockBoxID", .ComboTable = boxes}
        col.SourceCols.Add(New Column With {.SystemColName = "Code"})
        Assert.Equal("3", col.GetDataForThisColumn(row))
        Assert.Equal(5, row("ClientID"))
    End Sub

    ''' <summary>
    ''' Both tables hold ten rows, indexes 0 to 9; with the last 2 rows ignored, rows 0 to 7 remain,
    ''' so after moving to the last page the row at index 7 must be visible in both grids.
    ''' </summary>
    <Fact>
    Public Sub TheTestDataViewerShowsRowsUpToTheIgnoredLastRows()
        Dim input As New DataTable : input.Columns.Add("Name")
        Dim sheet As New DataTable : sheet.Columns.Add("F1")
        For i = 0 To 9
            input.Rows.Add("n" & i) : sheet.Rows.Add("r" & i)
        Next
        Dim dest As New Column With {.DisplayColumnName = "Name", .SystemColName = "Name"}
        dest.SourceCols.Add(New Column With {.SystemColName = "F1"})
        ' The arguments after the two tables follow the order of the sheet options in
        ' ConfigureTableBasedOnOptions: no specific rows (False, 0, 0), then ignore last rows
        ' (True, 2).
        Using frm As New frmShowTestData(New ArrayList From {dest}, New ArrayList, input, sheet, False, 0, 0, True, 2, Nothing)
            ' Showing the form makes its controls visible, which PerformClick needs before it
            ' raises the button's click.
            frm.Show()
            CType(frm.Controls.Find("btnLast", True)(0), Windows.Forms.Button).PerformClick()
            ' Finds a grid by name, takes its bound DataTable late-bound through Object, and joins
            ' the second column of every row with "|".
            Dim shown = Function(name As String) String.Join("|", CType(CType(frm.Controls.Find(name, True)(0), Object).DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) Convert.ToString(r(1))))
            Assert.Contains("r7", shown("dgSource"))
            Assert.Contains("n7", shown("dgDestination"))
        End Using
    End Sub

End Class
