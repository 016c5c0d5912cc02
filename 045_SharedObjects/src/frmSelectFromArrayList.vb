' Shows a list of arbitrary objects in a grid and lets the user choose one or several of them,
' handing the chosen objects back through SelectedItems. The constructor only stores the list, the
' column headers and the selection mode, and the grid is built in Load by LoadArrayList, which
' matches header texts to the objects' property names through reflection. In multi-select mode the
' designer's first grid column acts as a check column whose header toggles all rows, and btnSelect
' collects the checked rows. Otherwise btnSelect takes the first selected row. SortCompare
' supplies custom ordering for columns headed Address1, UnitNumber or LotNumber.
Option Explicit On

Imports AlmeVo

Public Class frmSelectFromArrayList

    ''' <summary>
    ''' Reference to the caller's list. Each element becomes one row, and that same element is what
    ''' goes back in SelectedItems.
    ''' </summary>
    Dim origAR As ArrayList
    ''' <summary>
    ''' True until the first Activated event, so the one-time selection clearing and column sizing
    ''' run only once.
    ''' </summary>
    Private bIsFirst As Boolean = True
    ''' <summary>
    ''' Header texts passed in by the caller. Each one also names the property, matched without
    ''' regard to case, whose value fills that column.
    ''' </summary>
    Private mColumns() As String
    ''' <summary>
    ''' Value written into every check cell on the next header click. It starts False because rows
    ''' are loaded checked, so the first click unchecks all of them.
    ''' </summary>
    Private bSelect As Boolean = False
    ''' <summary>
    ''' True shows the check column and lets several rows be returned. False returns at most the
    ''' first selected row.
    ''' </summary>
    Private mMultiSelect As Boolean = True
    ''' <summary>
    ''' Filled only by btnSelect_Click and cleared at the start of each click. It holds the rows'
    ''' Tag objects, which are the original list elements.
    ''' </summary>
    Private mSelectedItems As New ArrayList
    Public ReadOnly Property SelectedItems() As ArrayList
        Get
            Return mSelectedItems
        End Get
    End Property


    ''' <summary>
    ''' Only stores the arguments; no rows or columns are created until the Load event calls
    ''' LoadArrayList.
    ''' </summary>
    Public Sub New(ByVal FormTitle As String, ByVal ar As ArrayList, ByVal arCols() As String, Optional ByVal MultiSelect As Boolean = True)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Icon = Favicon

        origAR = ar

        mColumns = arCols
        Me.Text = FormTitle
        mMultiSelect = MultiSelect

    End Sub

    ''' <summary>
    ''' Runs on every activation, but bIsFirst limits the work to the first one. This drops any row
    ''' the grid selected when it was first shown and sizes the columns to the loaded data.
    ''' </summary>
    Private Sub frmSelectFromArrayList_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        If bIsFirst Then
            bIsFirst = False
            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()
        End If
    End Sub

    ''' <summary>
    ''' Styles header cell 0 as the toggle-all control before the rows load. The glyph text is drawn
    ''' in the symbol font, and its tooltip names the action the next click will perform.
    ''' </summary>
    Private Sub frmSelectFromArrayList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If mMultiSelect Then
            dgMain.Columns(0).HeaderCell.Style.Font = New System.Drawing.Font("Wingdings 2", 10.0!, System.Drawing.FontStyle.Regular)
            dgMain.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgMain.Columns(0).HeaderText = "£"
            dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"

        End If


        Call LoadArrayList()

    End Sub
    ''' <summary>
    ''' Clicking header 0 in multi-select mode sets every check cell to bSelect and then flips
    ''' bSelect. The header glyph and tooltip then advertise the opposite action for the following
    ''' click.
    ''' </summary>
    Private Sub dgMain_ColumnHeaderMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick
        If e.ColumnIndex = 0 And mMultiSelect Then

            dgMain.ClearSelection()
            ' Commits any check cell still being edited, so the loop below is not overwritten by a
            ' pending edit.
            dgMain.EndEdit()

            Dim row As DataGridViewRow

            For Each row In dgMain.Rows
                row.Cells(0).Value = bSelect
            Next

            bSelect = Not bSelect
            If bSelect Then
                dgMain.Columns(0).HeaderText = "R"
                dgMain.Columns(0).HeaderCell.ToolTipText = "Check All"
            Else
                dgMain.Columns(0).HeaderText = "£"
                dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
            End If

        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the grid from mColumns and origAR. It keeps column 0 when multi-select is on, adds
    ''' one read-only text column per header, then adds one row per list element.
    ''' </summary>
    Private Sub LoadArrayList()

        dgMain.Rows.Clear()

        ' Counted before any removal because the loop below deletes columns one at a time at the
        ' fixed index iColStart.
        Dim origColCnt As Integer = dgMain.Columns.Count

        ' Offset that moves data columns past the check column. With multi-select on, mColumns(0)
        ' lands in grid column 1.
        Dim iColStart As Integer = IIf(mMultiSelect, 1, 0)

        If origColCnt > iColStart Then
            For ii As Integer = 1 To origColCnt
                dgMain.Columns.RemoveAt(iColStart)
            Next

        End If


        For ii As Integer = 0 To mColumns.Length - 1

            Dim ct As New DataGridViewTextBoxColumn
            ' Names run col_1, col_2 and so on with multi-select, or col_0 onward without it. The
            ' SortCompare handler looks columns up by these names.
            ct.Name = "col_" & ii + iColStart
            ct.HeaderText = mColumns(ii)
            ct.CellTemplate.Style.WrapMode = DataGridViewTriState.False
            ct.Visible = True
            ct.ReadOnly = True

            dgMain.Columns.Add(ct)

        Next


        Dim bIsProp As Boolean = True

        ' Lowercased copies of the headers, so property names match whatever case the caller used.
        Dim sCols(mColumns.Length - 1) As String
        ' Remembers, for each header, the position of its matching property in the GetProperties
        ' array.
        Dim indCol(mColumns.Length - 1) As Integer
        For ii As Integer = 0 To mColumns.Length - 1
            sCols(ii) = mColumns(ii).ToLower

        Next

        For ii As Integer = 0 To origAR.Count - 1

            Dim r As New DataGridViewRow
            Dim newone As Object = origAR.Item(ii)
            ' Properties are read separately for each element, so the list may mix types as long
            ' as each one has the named properties.
            Dim NewOneProps() As Reflection.PropertyInfo = newone.GetType.GetProperties
            'so that you can still use the tag to feed back into a list
            r.Tag = newone

            r.CreateCells(dgMain)
            If mMultiSelect Then
                ' New rows start checked, which matches the toggle header's initial "Uncheck All"
                ' tooltip.
                r.Cells(0).Value = 1
            End If

            If bIsProp Then
                For Each pprop As Reflection.PropertyInfo In NewOneProps
                    Dim ind As Integer = -1
                    ' Example: with headers {"Address1","UnitNumber"} and multi-select on, a
                    ' property named unitNumber gives ind 1 and fills cell 2. Properties with no
                    ' matching header are skipped, and headers with no matching property leave
                    ' their cell empty.
                    ind = Array.IndexOf(Of String)(sCols, pprop.Name.ToLower)
                    If ind >= 0 Then
                        indCol(ind) = Array.IndexOf(Of Reflection.PropertyInfo)(NewOneProps, pprop)
                        r.Cells(ind + iColStart).Value = pprop.GetValue(newone, Nothing)
                    End If
                Next
            Else
                For ind As Integer = 0 To sCols.Length - 1
                    r.Cells(ind + iColStart).Value = NewOneProps(indCol(ind)).GetValue(newone, Nothing)
                Next
            End If

            dgMain.Rows.Add(r)

        Next


        dgMain.ClearSelection()
        dgMain.AutoResizeColumns()
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes the form when it is shown modally. The caller then reads
    ''' SelectedItems.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click

        mSelectedItems.Clear()
        If mMultiSelect Then
            For Each row As DataGridViewRow In dgMain.Rows
                ' A row is returned when bNull, applied to its check cell, yields True. Row order
                ' in the result follows the grid's current row order, which reflects any sort the
                ' user applied.
                If bNull(row.Cells(0).Value, 0, True) Then
                    mSelectedItems.Add(row.Tag)
                End If
            Next

        Else
            If dgMain.SelectedRows.Count > 0 Then
                mSelectedItems.Add(dgMain.SelectedRows(0).Tag)
            End If
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' In multi-select mode a double-click flips the check of the first selected row. In
    ''' single-select mode it acts like pressing Select.
    ''' </summary>
    Private Sub dgMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.DoubleClick
        If dgMain.SelectedRows.Count > 0 Then
            If mMultiSelect Then
                dgMain.SelectedRows(0).Cells(0).Value = Not bNull(dgMain.SelectedRows(0).Cells(0).Value, 0, True)
            Else
                btnSelect.PerformClick()
            End If
        End If
    End Sub

    Private Sub frmSelectFromArrayList_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)

    End Sub

    ''' <summary>
    ''' Only the three header texts below are handled. Any other column leaves e.Handled False, so
    ''' the grid falls back to its default comparison.
    ''' </summary>
    Private Sub dgMain_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles dgMain.SortCompare
        Select Case e.Column.HeaderText
            Case "Address1"
                Dim StName1 As String = ""
                Dim Dir1 As String = ""
                Dim StName2 As String = ""
                Dim Dir2 As String = ""
                Dim StGList As String = If(e.CellValue1, "")
                Dim StGList2 As String = If(e.CellValue2, "")
                Dim SortResult As Integer
                Dim reg As System.Text.RegularExpressions.Match
                ' Splits an address into number, optional direction and street name. For "12 N
                ' Main St" this gives 12, "N" and "Main St". For "12 Main St" the lazy Dir group
                ' grows to "Main" and the name is "St", which the direction check below puts back
                ' together.
                reg = System.Text.RegularExpressions.Regex.Match(StGList, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
                ' A failed Match has no captures, so this retries with a pattern that has no
                ' direction group.
                If reg.Captures.Count = 0 And StGList <> "" Then
                    ' if not section number then maybe only bul name with direction
                    reg = System.Text.RegularExpressions.Regex.Match(StGList, "(?<StreetNum>\d+) (?<StreetName>.+)\b")
                End If

                Dim street_num1 As Integer = iNull(reg.Groups("StreetNum").Value, 0, True)
                Dir1 = reg.Groups("Dir").Value
                StName1 = reg.Groups("StreetName").Value
                Dim DirSmall As String = Dir1.Trim().ToLower()

                Select Case DirSmall
                    ' Only these tokens count as a direction. Any other Dir text is moved back in
                    ' front of the street name, so "Main" + "St" becomes "Main St" with Dir empty.
                    Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                    Case Else
                        StName1 = Dir1 & " " & StName1
                        Dir1 = ""
                End Select

                StName1 = StName1.Trim()


                reg = System.Text.RegularExpressions.Regex.Match(StGList2, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
                If reg.Captures.Count = 0 And StGList2 <> "" Then
                    ' if not section number then maybe only bul name with direction
                    reg = System.Text.RegularExpressions.Regex.Match(StGList2, "(?<StreetNum>\d+) (?<StreetName>.+)\b")
                End If

                Dim street_num2 As Integer = iNull(reg.Groups("StreetNum").Value, 0, True)
                Dir2 = reg.Groups("Dir").Value
                StName2 = reg.Groups("StreetName").Value

                Select Case Dir2.Trim().ToLower
                    Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                    Case Else
                        StName2 = Dir2 & " " & StName2
                        Dir2 = ""
                End Select

                StName2 = StName2.Trim()


                ' Sort based on the street name first.
                SortResult = String.Compare(StName1, StName2)

                If SortResult = 0 Then
                    SortResult = String.Compare(Dir1, Dir2)

                    If SortResult = 0 Then
                        If street_num1 > street_num2 Then
                            SortResult = 1
                        ElseIf street_num1 < street_num2 Then
                            SortResult = -1
                        Else
                            ' if the street name is the same then also check unit number
                            Dim unitCol As DataGridViewColumn = Nothing
                            ' The unit column is found by its header text and then read from the
                            ' two rows by column name, since e carries only the two Address1
                            ' values.
                            For Each ccc As DataGridViewColumn In dgMain.Columns
                                If ccc.HeaderText = "UnitNumber" Then
                                    unitCol = ccc
                                    Exit For
                                End If
                            Next

                            If Not unitCol Is Nothing Then
                                ' if unit numbers are the same then sort by suffix field
                                Dim UnitSortNum1 As Decimal = 0
                                Dim UnitSortLetter1 As String = ""
                                Dim UnitSortNum2 As Decimal = 0
                                Dim UnitSortLetter2 As String = ""
                                Dim unitnumberVal1 As String = sNull(dgMain.Rows(e.RowIndex1).Cells(unitCol.Name).Value, 0, True)
                                Dim unitnumberVal2 As String = sNull(dgMain.Rows(e.RowIndex2).Cells(unitCol.Name).Value, 0, True)
                                If IsNumeric(unitnumberVal1) Then
                                    UnitSortNum1 = CType(unitnumberVal1, Decimal)
                                Else
                                    ' Takes the longest numeric prefix as the number and the rest
                                    ' as the suffix. "12B" gives 12 and "B". "A5" gives 0 and
                                    ' "A5", because its first character is already non-numeric.
                                    For ii As Integer = 1 To unitnumberVal1.Length
                                        If IsNumeric(unitnumberVal1.Substring(0, ii)) Then
                                            UnitSortNum1 = CType(unitnumberVal1.Substring(0, ii), Decimal)
                                        Else
                                            UnitSortLetter1 = unitnumberVal1.Substring(ii - 1)
                                            Exit For
                                        End If
                                    Next
                                End If

                                If IsNumeric(unitnumberVal2) Then
                                    UnitSortNum2 = CType(unitnumberVal2, Decimal)
                                Else
                                    For ii As Integer = 1 To unitnumberVal2.Length
                                        If IsNumeric(unitnumberVal2.Substring(0, ii)) Then
                                            UnitSortNum2 = CType(unitnumberVal2.Substring(0, ii), Decimal)
                                        Else
                                            UnitSortLetter2 = unitnumberVal2.Substring(ii - 1)
                                            Exit For
                                        End If
                                    Next
                                End If
                                ' Numbers are compared first, so 9 sorts before 10 even though the
                                ' text "10" would sort before "9". The suffix only decides ties.
                                If UnitSortNum1 > UnitSortNum2 Then
                                    SortResult = 1
                                ElseIf UnitSortNum1 < UnitSortNum2 Then
                                    SortResult = -1
                                Else
                                    If UnitSortLetter1 > UnitSortLetter2 Then
                                        SortResult = 1
                                    ElseIf UnitSortLetter1 < UnitSortLetter2 Then
                                        SortResult = -1
                                    Else
                                        SortResult = 0
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                e.SortResult = SortResult
                ' Tells the grid to use SortResult instead of its own comparison.
                e.Handled = True
            ' Same number-then-suffix comparison as the Address1 tie-break, but applied to this
            ' column's own cell values.
            Case "UnitNumber"
                ' if unit numbers are the same then sort by suffix field
                Dim UnitSortNum1 As Decimal = 0
                Dim UnitSortLetter1 As String = ""
                Dim UnitSortNum2 As Decimal = 0
                Dim UnitSortLetter2 As String = ""
                Dim unitnumberVal1 As String = If(e.CellValue1, "")
                Dim unitnumberVal2 As String = If(e.CellValue2, "")
                If IsNumeric(unitnumberVal1) Then
                    UnitSortNum1 = CType(unitnumberVal1, Decimal)
                Else
                    For ii As Integer = 1 To unitnumberVal1.Length
                        If IsNumeric(unitnumberVal1.Substring(0, ii)) Then
                            UnitSortNum1 = CType(unitnumberVal1.Substring(0, ii), Decimal)
                        Else
                            UnitSortLetter1 = unitnumberVal1.Substring(ii - 1)
                            Exit For
                        End If
                    Next
                End If

                If IsNumeric(unitnumberVal2) Then
                    UnitSortNum2 = CType(unitnumberVal2, Decimal)
                Else
                    For ii As Integer = 1 To unitnumberVal2.Length
                        If IsNumeric(unitnumberVal2.Substring(0, ii)) Then
                            UnitSortNum2 = CType(unitnumberVal2.Substring(0, ii), Decimal)
                        Else
                            UnitSortLetter2 = unitnumberVal2.Substring(ii - 1)
                            Exit For
                        End If
                    Next
                End If
                If UnitSortNum1 > UnitSortNum2 Then
                    e.SortResult = 1
                ElseIf UnitSortNum1 < UnitSortNum2 Then
                    e.SortResult = -1
                Else
                    If UnitSortLetter1 > UnitSortLetter2 Then
                        e.SortResult = 1
                    ElseIf UnitSortLetter1 < UnitSortLetter2 Then
                        e.SortResult = -1
                    Else
                        e.SortResult = 0
                    End If
                End If
                e.Handled = True
            ' Lot numbers use the same split. "7A" against "7" compares 7 with 7, then "A" with
            ' "", so "7" sorts first.
            Case "LotNumber"
                Dim LotSortNum1 As Decimal = 0
                Dim LotSortLetter1 As String = ""
                Dim LotSortNum2 As Decimal = 0
                Dim LotSortLetter2 As String = ""
                Dim LotnumberVal1 As String = If(e.CellValue1, "")
                Dim LotnumberVal2 As String = If(e.CellValue2, "")
                If IsNumeric(LotnumberVal1) Then
                    LotSortNum1 = CType(LotnumberVal1, Decimal)
                Else
                    For ii As Integer = 1 To LotnumberVal1.Length
                        If IsNumeric(LotnumberVal1.Substring(0, ii)) Then
                            LotSortNum1 = CType(LotnumberVal1.Substring(0, ii), Decimal)
                        Else
                            LotSortLetter1 = LotnumberVal1.Substring(ii - 1)
                            Exit For
                        End If
                    Next
                End If

                If IsNumeric(LotnumberVal2) Then
                    LotSortNum2 = CType(LotnumberVal2, Decimal)
                Else
                    For ii As Integer = 1 To LotnumberVal2.Length
                        If IsNumeric(LotnumberVal2.Substring(0, ii)) Then
                            LotSortNum2 = CType(LotnumberVal2.Substring(0, ii), Decimal)
                        Else
                            LotSortLetter2 = LotnumberVal2.Substring(ii - 1)
                            Exit For
                        End If
                    Next
                End If
                If LotSortNum1 > LotSortNum2 Then
                    e.SortResult = 1
                ElseIf LotSortNum1 < LotSortNum2 Then
                    e.SortResult = -1
                Else
                    If LotSortLetter1 > LotSortLetter2 Then
                        e.SortResult = 1
                    ElseIf LotSortLetter1 < LotSortLetter2 Then
                        e.SortResult = -1
                    Else
                        e.SortResult = 0
                    End If
                End If
                e.Handled = True
        End Select

    End Sub

End Class
