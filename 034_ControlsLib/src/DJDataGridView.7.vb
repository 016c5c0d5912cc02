' Supplies custom sort comparisons and a header check box for a DevExpress grid control. The
' view's CustomColumnSort event sends each pair of cells down a branch chosen by the column's
' field name. Addresses are split by regular expressions into number, direction and street name,
' and unit and lot values into a leading number and a text remainder. Blocks use their first run
' of digits, date columns use date comparison, and other columns use a sorter looked up in
' mCustomSorters. The column Tag is shared state: SetColHeaderTag writes it, the header painter
' shows it as the check box value, and the address comparison reads it as its flag for ordering by
' number first.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms
Imports System.Text.RegularExpressions

Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Data

Imports AlmeVo

Partial Public Class DJDataGridView
    Inherits DevExpress.XtraGrid.GridControl

    ''' <summary>
    ''' Sets e.Result to 1, -1 or 0 for each pair of rows and marks the pair handled, so the grid
    ''' uses this result in place of its own comparison.
    ''' </summary>
    Private Sub gv_CustomColumnSort(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnSortEventArgs) Handles gv.CustomColumnSort
        'validate sort routine
        Dim sourceindex As Integer = gv.Columns.IndexOf(e.Column)

        Try

            ' Only columns in Custom sort mode are compared here; for any other column e.Handled
            ' stays False and the grid compares the pair itself.
            If e.Column.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom Then
                'streetnumbername
                If e.Column.FieldName = "Address" Then
                    Dim desc As Boolean = False

                    ' A Tag that is set, the same value the header check box shows, switches the
                    ' address comparison to street number first.
                    If Not e.Column.Tag Is Nothing Then
                        desc = xNullFunctions.bNull(e.Column.Tag, 0, True)
                    Else

                    End If


                    Dim num1 As Integer
                    Dim str1 As String = ""
                    Dim dir1 As String = ""
                    Dim num2 As Integer
                    Dim str2 As String = ""
                    Dim dir2 As String = ""
                    ' A null cell is read as an empty string.
                    Dim st1 As String = xNullFunctions.sNull(e.Value1, 0, True)
                    Dim st2 As String = xNullFunctions.sNull(e.Value2, 0, True)
                    ' For "123 N Main St." StreetNum is 123 and the lazy Dir grows until a space
                    ' follows it, giving "N". The greedy StreetName "Main St." backs off to "Main
                    ' St" because the final \b needs a word character before it. For "123 Main St"
                    ' Dir becomes "Main" and StreetName becomes "St".
                    Dim M1 As Match = System.Text.RegularExpressions.Regex.Match(st1, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")

                    ' A failed Match has no captures, and the second pattern is tried only then
                    ' and only for non-empty text; if neither pattern matches, every group Value
                    ' is the empty string.
                    If M1.Captures.Count = 0 And st1 <> "" Then
                        M1 = System.Text.RegularExpressions.Regex.Match(st1, "(?<StreetNum>\d+) (?<StreetName>.+)\b")
                        'for addresses without a street direction
                    End If

                    num1 = xNullFunctions.iNull(M1.Groups("StreetNum").Value, 0, True)
                    dir1 = M1.Groups("Dir").Value
                    str1 = M1.Groups("StreetName").Value

                    ' Only the listed forms, in any case and with or without a trailing period,
                    ' are kept as a direction.
                    Select Case dir1.Trim.ToLower
                        Case "north", "n"
                            'equivalent
                        Case "south", "s"
                            'equivalent
                        Case "east", "e"
                            'equivalent
                        Case "west", "w"
                            'equivalent
                        Case "northeast", "ne"
                            'equivalent
                        Case "northwest", "nw"
                            'equivalent
                        Case "southeast", "se"
                            'equivalent
                        Case "southwest", "sw"
                            'equivalent
                        Case "north.", "n."
                            'equivalent
                        Case "south.", "s."
                            'equivalent
                        Case "east.", "e."
                            'equivalent
                        Case "west.", "w."
                            'equivalent
                        Case "northeast.", "ne."
                            'equivalent
                        Case "northwest.", "nw."
                            'equivalent
                        Case "southeast.", "se."
                            'equivalent
                        Case "southwest.", "sw."
                            'equivalent
                        Case Else
                            ' Any other captured word belongs to the street name, so "Main" and
                            ' "St" join again as "Main St" with no direction, and "123 Main St"
                            ' and "5 Main St" end up with the same name.
                            str1 = dir1 + " " + str1
                            dir1 = ""
                    End Select


                    ' Removes the leading space that the join leaves when dir1 was empty.
                    str1 = str1.Trim

                    If str1.Trim = "" Then

                    End If

                    ' The second value goes through the same parsing, and both halves must stay in
                    ' step or equal addresses would compare unequal.
                    M1 = System.Text.RegularExpressions.Regex.Match(st2, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")

                    If M1.Captures.Count = 0 And st2 <> "" Then
                        M1 = System.Text.RegularExpressions.Regex.Match(st2, "(?<StreetNum>\d+) (?<StreetName>.+)\b")
                        'for addresses without a street direction
                    End If

                    num2 = xNullFunctions.iNull(M1.Groups("StreetNum").Value, 0, True)
                    dir2 = M1.Groups("Dir").Value
                    str2 = M1.Groups("StreetName").Value

                    Select Case dir2.Trim.ToLower
                        Case "north", "n"
                            'equivalent
                        Case "south", "s"
                            'equivalent
                        Case "east", "e"
                            'equivalent
                        Case "west", "w"
                            'equivalent
                        Case "northeast", "ne"
                            'equivalent
                        Case "northwest", "nw"
                            'equivalent
                        Case "southeast", "se"
                            'equivalent
                        Case "southwest", "sw"
                            'equivalent
                        Case "north.", "n."
                            'equivalent
                        Case "south.", "s."
                            'equivalent
                        Case "east.", "e."
                            'equivalent
                        Case "west.", "w."
                            'equivalent
                        Case "northeast.", "ne."
                            'equivalent
                        Case "northwest.", "nw."
                            'equivalent
                        Case "southeast.", "se."
                            'equivalent
                        Case "southwest.", "sw."
                            'equivalent
                        Case Else
                            str2 = dir2 + " " + str2
                            dir2 = ""
                    End Select
                    str2 = str2.Trim()

                    If str2.Trim = "" Then

                    End If

                    ' With the flag set, the street number is the first key and the name is
                    ' compared with the VB string operators, while direction and unit are not
                    ' used. For example, "5 Oak" comes before "12 Elm" because 5 is less than 12.
                    If desc Then
                        If num1 > num2 Then
                            e.Result = 1
                        ElseIf num1 < num2 Then
                            e.Result = -1
                        ElseIf str1 > str2 Then
                            e.Result = 1
                        ElseIf str1 < str2 Then
                            e.Result = -1
                        Else
                            e.Result = 0
                        End If
                    Else

                        ' Otherwise the order is street name ignoring case, then direction, then
                        ' number, then unit. "12 N Elm" and "3 S Elm" have equal names, so "N"
                        ' against "S" decides the pair before the numbers are compared.
                        e.Result = String.Compare(str1, str2, True)
                        If e.Result = 0 Then
                            ' The direction comparison is case-sensitive, unlike the name
                            ' comparison above it.
                            e.Result = String.Compare(dir1, dir2)
                            If e.Result = 0 Then
                                'street name and/or direction same. compare number
                                If num1 > num2 Then
                                    e.Result = 1
                                ElseIf num1 < num2 Then
                                    e.Result = -1
                                Else
                                    'number are the same, compare unit #
                                    Dim unitnumber As Boolean = True
                                    Dim unitalpha1 As String = ""
                                    Dim unitalpha2 As String = ""
                                    Dim unitnum1 As Integer
                                    Dim unitnum2 As Integer

                                    Try
                                        ' Unit # is read from the row objects by column name
                                        ' through late binding. The text is stored before parsing,
                                        ' so a unit that is not an integer keeps its text for the
                                        ' fallback even when Parse throws. An empty or unreadable
                                        ' unit turns numeric comparison off.
                                        If e.RowObject1("Unit #") <> "" Then
                                            unitalpha1 = e.RowObject1("Unit #")
                                            unitnum1 = Integer.Parse(e.RowObject1("Unit #"))
                                        Else
                                            unitnumber = False
                                        End If
                                    Catch ex As Exception
                                        unitnumber = False
                                    End Try
                                    Try
                                        If e.RowObject2("Unit #") <> "" Then
                                            unitalpha2 = e.RowObject2("Unit #")
                                            unitnum2 = Integer.Parse(e.RowObject2("Unit #"))
                                        Else
                                            unitnumber = False
                                        End If
                                    Catch ex As Exception
                                        unitnumber = False
                                    End Try


                                    ' Units compare numerically only when both parse, so "12"
                                    ' against "3" gives 1. "12A" against "3" falls to the text
                                    ' comparison, where "1" sorts before "3" and the result is -1.
                                    If unitnumber Then

                                        If unitnum1 > unitnum2 Then
                                            e.Result = 1
                                        ElseIf unitnum1 < unitnum2 Then
                                            e.Result = -1
                                        Else
                                            e.Result = 0
                                        End If

                                    Else
                                        ' When both units are empty, the two rows compare equal.
                                        If unitalpha1 <> "" Or unitalpha2 <> "" Then
                                            'do a string compare
                                            e.Result = String.Compare(unitalpha1, unitalpha2)
                                        Else
                                            e.Result = 0
                                        End If
                                    End If


                                End If
                            End If
                        End If

                    End If
                    e.Handled = True
                ElseIf e.Column.FieldName = "Unit #" Or e.Column.FieldName = "Lot #" Then
                    'unit and lot # have some strange combinations, e.g. 001A, A110-001, etc.
                    'try parsing out the beginning number, then go alphabetical
                    Dim field1 As Decimal = 0
                    Dim alpha1 As String = ""
                    Dim field2 As Decimal = 0
                    Dim alpha2 As String = ""

                    Dim st1 As String = ""
                    Dim st2 As String = ""


                    ' These values come from the row objects rather than e.Value1 and e.Value2,
                    ' and hyphens are removed, so "A110-001" becomes "A110001".
                    If e.Column.FieldName = "Lot #" Then
                        st1 = xNullFunctions.sNull(e.RowObject1("Lot #"), 0, True).Replace("-", "")
                        st2 = xNullFunctions.sNull(e.RowObject2("Lot #"), 0, True).Replace("-", "")
                    Else
                        st1 = xNullFunctions.sNull(e.RowObject1("Unit #"), 0, True).Replace("-", "")
                        st2 = xNullFunctions.sNull(e.RowObject2("Unit #"), 0, True).Replace("-", "")
                    End If




                    If IsNumeric(st1) Then
                        field1 = CDec(st1)
                    Else
                        ' Grows a prefix one character at a time and keeps the value of the last
                        ' numeric prefix. At the first prefix that is not numeric, the rest of the
                        ' text from that character becomes the remainder. "001A" gives 1 and "A",
                        ' while "A110001" gives 0 and the whole string, because its first prefix
                        ' "A" already fails.
                        For count As Integer = 1 To st1.Length
                            Dim theCh As String = st1.Substring(0, count)

                            If IsNumeric(theCh) Then
                                field1 = CDec(theCh)
                            Else
                                alpha1 = st1.Substring(count - 1)
                                Exit For
                            End If
                        Next
                    End If

                    If IsNumeric(st2) Then
                        field2 = CDec(st2)
                    Else
                        For count As Integer = 1 To st2.Length
                            Dim theCh As String = st2.Substring(0, count)

                            If IsNumeric(theCh) Then
                                field2 = CDec(theCh)
                            Else
                                alpha2 = st2.Substring(count - 1)
                                Exit For
                            End If
                        Next
                    End If

                    ' The leading number decides first and the remainder breaks ties, so "001A"
                    ' against "2" gives -1 because 1 is less than 2.
                    If field1 > field2 Then
                        e.Result = 1
                    ElseIf field1 < field2 Then
                        e.Result = -1
                    Else
                        If alpha1 > alpha2 Then
                            e.Result = 1
                        ElseIf alpha1 < alpha2 Then
                            e.Result = -1
                        Else
                            e.Result = 0
                        End If
                    End If

                    e.Handled = True
                ElseIf e.Column.FieldName = "Block" Then
                    'clean out all but numbers and sort numerically

                    Dim intRow1 As Integer = 0
                    Dim intRow2 As Integer = 0

                    Dim st1 As String = xNullFunctions.sNull(e.Value1, 0, True)
                    Dim st2 As String = xNullFunctions.sNull(e.Value2, 0, True)

                    ' Takes the first run of digits as the block number. "B12" and "12" both give
                    ' 12, so the full texts break the tie through String.Compare.
                    intRow1 = xNullFunctions.iNull(System.Text.RegularExpressions.Regex.Match(st1, "(?<Num>\d+)").Groups("Num").Value, 0, True)
                    intRow2 = xNullFunctions.iNull(System.Text.RegularExpressions.Regex.Match(st2, "(?<Num>\d+)").Groups("Num").Value, 0, True)

                    If intRow1 > intRow2 Then
                        e.Result = 1
                    ElseIf intRow1 < intRow2 Then
                        e.Result = -1
                    Else
                        e.Result = String.Compare(st1, st2)
                    End If
                    e.Handled = True
                ElseIf e.Column.FieldName.Contains("Date") Then
                    'try to sort date
                    Try
                        ' Option Strict Off lets the cells convert to Date implicitly. Values that
                        ' cannot convert fall back to a text comparison, and if that also throws,
                        ' the outer handler makes the pair equal.
                        Dim dt1 As Date = e.Value1
                        Dim dt2 As Date = e.Value2
                        e.Result = DateTime.Compare(dt1, dt2)
                    Catch ex As Exception
                        e.Result = String.Compare(e.Value1, e.Value2)
                    End Try
                    e.Handled = True
                Else
                    'check for other custom sort
                    Dim sorter As Object = Nothing
                    Try
                        ' A failed lookup of any kind leaves sorter as Nothing, which leads to a
                        ' plain text comparison.
                        sorter = mCustomSorters(e.Column.AbsoluteIndex)
                    Catch ex As Exception

                    End Try
                    If sorter Is Nothing Then
                        e.Result = String.Compare(e.Value1, e.Value2)
                        e.Handled = True
                    ElseIf TypeOf sorter Is DateSorter Then
                        'sort based on date
                        Try
                            Dim dt1 As Date = e.Value1
                            Dim dt2 As Date = e.Value2
                            ' With a DateSorter, values that cannot convert compare equal instead
                            ' of falling back to text.
                            If DateTime.Compare(dt1, dt2) > 0 Then
                                e.Result = 1
                            ElseIf DateTime.Compare(dt2, dt1) > 0 Then
                                e.Result = -1
                            Else
                                e.Result = 0
                            End If
                        Catch ex As Exception
                            e.Result = 0
                        End Try
                        e.Handled = True
                    ElseIf TypeOf sorter Is MoneySorter Then
                        'sort based on amounts
                        Try
                            ' Handled is set only after both amounts parse, so when parsing fails
                            ' it stays False and the grid applies its own comparison to that pair.
                            Dim money1 As Decimal = Decimal.Parse(e.Value1)
                            Dim money2 As Decimal = Decimal.Parse(e.Value2)
                            If money1 > money2 Then
                                e.Result = 1
                            ElseIf money2 > money1 Then
                                e.Result = -1
                            Else
                                e.Result = 0
                            End If
                            e.Handled = True
                        Catch ex As Exception
                            'sort as strings
                        End Try
                    Else
                        e.Result = String.Compare(e.Value1, e.Value2)
                        e.Handled = True
                    End If


                End If


            End If
        Catch ex As Exception
            ' Any exception in the branches above makes the pair compare equal and still marks it
            ' handled.
            e.Result = 0
            e.Handled = True

        End Try

    End Sub
    ''' <summary>
    ''' Passes the view's StartSorting on as the control's own StartSorting event, which takes no
    ''' arguments.
    ''' </summary>
    Private Sub gv_StartSorting(ByVal sender As Object, ByVal e As EventArgs) Handles gv.StartSorting
        RaiseEvent StartSorting()
    End Sub
    ''' <summary>
    ''' Reads and writes mDisableReorder with no further logic on get or set.
    ''' </summary>
    Public Property DisableReorder() As Boolean
        Get
            Return mDisableReorder
        End Get
        Set(ByVal Value As Boolean)
            mDisableReorder = Value
        End Set
    End Property

    Private Sub gv_CustomDrawColumnHeader(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.ColumnHeaderCustomDrawEventArgs) Handles gv.CustomDrawColumnHeader
        ' The default header is drawn first so that the check box paints on top of it.
        e.DefaultDraw()
        ' A value of -1 in mCheckAllColumn turns the header check box off for every column.
        If Me.mCheckAllColumn <> -1 Then
            Try
                ' Every test uses AndAlso, so the later tests run only after the column is
                ' known to exist. The check box shows only on an editable Boolean column whose
                ' caption is hidden and whose filtering is off.
                If Not e.Column Is Nothing AndAlso e.Column.ColumnType Is GetType(Boolean) AndAlso Not e.Column.ReadOnly AndAlso Not e.Column.OptionsColumn.ShowCaption AndAlso Not e.Column.OptionsFilter.AllowFilter Then
                    'draw a checkbox with the value of checkallformat
                    Me.DrawCheckBox(e.Graphics, e.Bounds, CBool(e.Column.Tag))
                End If
            Catch ex As Exception
                ' Failures, such as a Tag that CBool cannot convert, are only written to the
                ' console, which leaves the default header showing.
                Console.WriteLine(ex.Message)
                Console.WriteLine(ex.StackTrace)

            End Try
        End If
    End Sub
    ''' <summary>
    ''' The value becomes both the header check box state and the address sort's number-first flag
    ''' for that column. A bad index or any other failure is ignored.
    ''' </summary>
    Public Sub SetColHeaderTag(ByVal colindex As Integer, ByVal tg As Boolean)
        Try
            gv.Columns(colindex).Tag = tg
            dgmain.Update()
        Catch ex As Exception

        End Try
    End Sub
    Public Sub SetColumnHeaderText(ByVal colIndex As Integer, ByVal headertext As String)
        Try
            ' A single space keeps the header blank, since an empty Caption would let the grid
            ' show its own default caption text.
            If headertext = "" Then
                headertext = " "
            End If
            gv.Columns(colIndex).Caption = headertext
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DrawCheckBox(g As Graphics, r As Rectangle, checked As Boolean)

        ' The view info and painter come from edit. The value and bounds must be set before
        ' CalcViewInfo so that the layout is worked out for this header's rectangle.
        Dim info As DevExpress.XtraEditors.ViewInfo.CheckEditViewInfo = edit.CreateViewInfo()
        Dim painter As DevExpress.XtraEditors.Drawing.CheckEditPainter = edit.CreatePainter()
        Dim args As DevExpress.XtraEditors.Drawing.ControlGraphicsInfoArgs

        info.EditValue = checked
        info.Bounds = r
        info.CalcViewInfo(g)
        ' A new GraphicsCache wraps the header's Graphics for this single draw and is disposed
        ' once the painter has finished.
        args = New DevExpress.XtraEditors.Drawing.ControlGraphicsInfoArgs(info, New DevExpress.Utils.Drawing.GraphicsCache(g), r)

        painter.Draw(args)

        args.Cache.Dispose()
    End Sub
End Class
