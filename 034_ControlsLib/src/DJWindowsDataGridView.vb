''' <summary>
''' Standard DataGridView that recolors itself from the current DevExpress skin on every paint, so a
''' theme change shows on the next repaint.
''' </summary>
Public Class DJWindowsDataGridView
    Inherits Windows.Forms.DataGridView
    ' Mono's DataGridView adds its new row without raising RowsAdded, which .NET raises for it, and makes it
    ' anew when the handle is created: the new row is reported once here, before it is entered, so that the
    ' forms' RowsAdded handlers fill its cells (the combo lists) as they do on .NET.
    Private mReportedNewRow As DataGridViewRow
    Private Sub ReportNewRow()
        If NewRowIndex >= 0 AndAlso Rows(NewRowIndex) IsNot mReportedNewRow Then OnRowsAdded(New DataGridViewRowsAddedEventArgs(NewRowIndex, 1))
    End Sub
    Protected Overrides Sub OnRowsAdded(e As DataGridViewRowsAddedEventArgs)
        If NewRowIndex >= e.RowIndex AndAlso NewRowIndex < e.RowIndex + e.RowCount Then mReportedNewRow = Rows(NewRowIndex)
        MyBase.OnRowsAdded(e)
    End Sub
    Protected Overrides Sub OnHandleCreated(e As EventArgs)
        MyBase.OnHandleCreated(e)
        ReportNewRow()
    End Sub
    Protected Overrides Sub OnRowEnter(e As DataGridViewCellEventArgs)
        ReportNewRow()
        MyBase.OnRowEnter(e)
    End Sub
    ' Mono ends the edit of a cell in the new row while it still is the new row (whose cells read back empty) and makes the
    ' next new row only then: CellEndEdit is raised once that is done, when the cell reads what was typed, as on .NET (and
    ' the cell entered meanwhile shows what its handlers put in the row).
    Protected Overrides Sub OnCellEndEdit(e As DataGridViewCellEventArgs)
        If e.RowIndex = NewRowIndex AndAlso IsHandleCreated Then
            BeginInvoke(New Action(Sub()
                                       MyBase.OnCellEndEdit(e)
                                       If IsCurrentCellInEditMode Then RefreshEdit()
                                   End Sub))
        Else
            MyBase.OnCellEndEdit(e)
        End If
    End Sub
    Private Sub DJWindowsDataGridView_Paint(sender As Object, e As PaintEventArgs) Handles MyClass.Paint
        Dim oSkin As DevExpress.Skins.Skin, oElement As DevExpress.Skins.SkinElement


        ' Header visual styles must be off, or Windows paints the headers and the header style
        ' colors below are ignored.
        EnableHeadersVisualStyles = False
        ' The template height only affects rows created after this point.
        RowTemplate.Height = 22
        MyBase.ColumnHeadersHeight = 22
        ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
        oSkin = DevExpress.Skins.GridSkins.GetSkin(DevExpress.LookAndFeel.UserLookAndFeel.Default)

        oElement = oSkin(DevExpress.Skins.GridSkins.SkinHeader)
        ColumnHeadersDefaultCellStyle.ForeColor = oElement.Color.GetForeColor()
        ' An all-zero ARGB value means the skin gives no header color; fall back to
        ' SkinHeaderSpecial, then to the even-row background.
        If oElement.Color.BackColor.ToArgb = System.Drawing.Color.FromArgb(0, 0, 0, 0).ToArgb Then
            oElement = oSkin(DevExpress.Skins.GridSkins.SkinHeaderSpecial)
            If oElement.Color.BackColor.ToArgb = System.Drawing.Color.FromArgb(0, 0, 0, 0).ToArgb Then
                ' Unified grid should paint header using SkinGridEvenRow.Color.BackColor component
                oElement = oSkin(DevExpress.Skins.GridSkins.SkinGridEvenRow)
                ColumnHeadersDefaultCellStyle.BackColor = oElement.Color.GetBackColor
            Else
                ColumnHeadersDefaultCellStyle.BackColor = oElement.Color.GetBackColor
            End If
        Else
            ColumnHeadersDefaultCellStyle.BackColor = oElement.Color.GetBackColor
        End If

        Dim sEvenRowElement As String = DevExpress.Skins.GridSkins.SkinGridRow
        Dim evenRowElement As DevExpress.Skins.SkinElement = oSkin(sEvenRowElement)

        Dim sOddRowElement As String = DevExpress.Skins.GridSkins.SkinGridOddRow
        Dim oddRowElement As DevExpress.Skins.SkinElement = oSkin(sOddRowElement)

        Dim sEmptyAreaElement As String = DevExpress.Skins.GridSkins.SkinGridEmptyArea
        Dim emptyAreaElement As DevExpress.Skins.SkinElement = oSkin(sEmptyAreaElement)

        BackgroundColor = emptyAreaElement.Color.GetBackColor

        ' Only horizontal lines are drawn between rows.
        CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
        ' Selection colors come from the skin's version of the system highlight colors.
        DefaultCellStyle.SelectionBackColor = DevExpress.LookAndFeel.LookAndFeelHelper.GetSystemColor(DevExpress.LookAndFeel.UserLookAndFeel.Default.ActiveLookAndFeel, SystemColors.Highlight)
        DefaultCellStyle.SelectionForeColor = DevExpress.LookAndFeel.LookAndFeelHelper.GetSystemColor(DevExpress.LookAndFeel.UserLookAndFeel.Default.ActiveLookAndFeel, SystemColors.HighlightText)

        Dim r As Integer = 0
        For Each row As DataGridViewRow In Rows
            ' Rows whose ErrorText starts with "custom" in any case get a chosen back color.
            If Rows(r).ErrorText.ToLower().StartsWith("custom") Then
                Dim color As System.Drawing.Color
                ' r counts from 0, so the first, third, fifth rows take the even-row colors.
                If r Mod 2 = 0 Then
                    ' Even line- use background color and paint text in 'foreground color'
                    color = evenRowElement.Color.GetBackColor()
                    Rows(r).DefaultCellStyle.ForeColor = evenRowElement.Color.GetForeColor()
                Else
                    color = oddRowElement.Color.BackColor
                    ' A zero ARGB odd-row fore color means the skin gives none; the even-row fore
                    ' color is used.
                    If oddRowElement.Color.ForeColor.ToArgb = System.Drawing.Color.FromArgb(0, 0, 0, 0).ToArgb Then
                        Rows(r).DefaultCellStyle.ForeColor = evenRowElement.Color.GetForeColor()
                    Else
                        Rows(r).DefaultCellStyle.ForeColor = oddRowElement.Color.ForeColor
                    End If
                End If
                ' Expected form is "custom|<ARGB integer>"; "custom|-65536" gives opaque red. Any
                ' other part count or an unparsable number keeps the alternating skin color.
                Dim colors As String() = Rows(r).ErrorText.Split("|")
                If colors.Length = 2 Then
                    Try
                        color = Drawing.Color.FromArgb(Integer.Parse(colors(1)))
                    Catch ex As Exception
                    End Try
                End If
                If r Mod 2 = 0 Then
                    Rows(r).DefaultCellStyle.BackColor = color
                    Rows(r).DefaultCellStyle.ForeColor = evenRowElement.Color.GetForeColor
                Else
                    Rows(r).DefaultCellStyle.BackColor = color
                    If oddRowElement.Color.ForeColor.ToArgb = System.Drawing.Color.FromArgb(0, 0, 0, 0).ToArgb Then
                        Rows(r).DefaultCellStyle.ForeColor = evenRowElement.Color.GetForeColor
                    Else
                        Rows(r).DefaultCellStyle.ForeColor = oddRowElement.Color.ForeColor
                    End If
                End If
            Else
                If r Mod 2 = 0 Then
                    Rows(r).DefaultCellStyle.BackColor = evenRowElement.Color.GetBackColor()
                    Rows(r).DefaultCellStyle.ForeColor = evenRowElement.Color.GetForeColor()
                Else
                    Rows(r).DefaultCellStyle.BackColor = oddRowElement.Color.BackColor
                    If oddRowElement.Color.ForeColor.ToArgb = System.Drawing.Color.FromArgb(0, 0, 0, 0).ToArgb Then
                        Rows(r).DefaultCellStyle.ForeColor = evenRowElement.Color.GetForeColor
                    Else
                        Rows(r).DefaultCellStyle.ForeColor = oddRowElement.Color.ForeColor
                    End If
                End If
            End If
            r += 1
        Next

        Dim sGridLineElement As String = DevExpress.Skins.GridSkins.SkinGridLine
        Dim oGridLineElement As DevExpress.Skins.SkinElement = oSkin(sGridLineElement)
        ' Grid lines take the background of the skin's grid-line element.
        Me.GridColor = oGridLineElement.Color.GetBackColor
    End Sub
End Class
