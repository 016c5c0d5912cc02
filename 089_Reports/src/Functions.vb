' Builds the HTML and CSS fragments that report pages are assembled from, and cleans text for use
' as a file name. BuildStyleSection turns a UserReportDefinition into one <style> block.
' Report-wide settings become shared rule bodies, and each column's own settings or those shared
' bodies become rules whose class names end in the column's ColumnType. FilterFilename strips
' markup and characters that file names cannot contain. FillCountSpans puts bucket counts into
' header spans that the page markup already holds, so it must run after that markup has been
' written into the StringBuilder.
Imports System.Text.RegularExpressions
Imports CommonObjects
Imports CommonObjects.Components

''' <summary>
''' As a Public Module, its members are shared and can be called without qualification from anywhere
''' in the project.
''' </summary>
Public Module Functions


    ''' <summary>
    ''' Returns one complete &lt;style&gt; element built by string concatenation. Shared rules are
    ''' written first and the per-column rules after them. mURD.ReportFormatSettings,
    ''' mURD.URDColumns1 and each column's ReportColumnSettings must not be Nothing, because For
    ''' Each over Nothing throws. The TextAlignment of every matching setting must also be non-null,
    ''' since .Trim is called on it. bWithBorders adds groove lines: 2px below header cells and 1px
    ''' above total cells.
    ''' </summary>
    Public Function BuildStyleSection(ByRef mURD As UserReportDefinition, bWithBorders As Boolean,
                                      Optional pageBreakOption As Integer = 0) As String
        Dim sHTML As String

        sHTML = ""

        sHTML &= "<style type=""text/css"">" & vbCrLf

        sHTML &= "table.bodyStyle {" & vbCrLf & "background-color: white;" & vbCrLf _
                 & "cellpadding:0;cellspacing:0;" & vbCrLf _
                 & "}" & vbCrLf & vbCrLf

        ' Inside print media, display:table-header-group makes the browser repeat the thead row at
        ' the top of every printed page of a long table.
        sHTML &= "@media print {thead {display: table-header-group;}}" & vbCrLf

        ' Footer cells get only a 1px top border. The closing brace has no line break after it, so
        ' the p.break rule starts on the same line, which CSS accepts.
        sHTML &= "table.bodyStyle td.customfooter {" & vbCrLf _
                 & "font-family:Arial;font-size:8pt;font-weight:bold;cellpadding:0;text-align:left;border-style:groove;" &
                 vbCrLf _
                 & "border-bottom-width:0px;" & vbCrLf _
                 & "border-top-width:1px;" & vbCrLf _
                 & "border-right-width:0px;" & vbCrLf _
                 & "border-left-width:0px;}"

        ' Only 0, the default, breaks before each p.break paragraph. Any other value, such as 1 or
        ' -1, breaks after it instead.
        If pageBreakOption = 0 Then
            sHTML &= "p.break { page-break-before: always; }" & vbCrLf
        Else
            sHTML &= "p.break { page-break-after: always; }" & vbCrLf
        End If

        'all styles
        Dim hasallstyle As Boolean = False
        ' Only the first AllSection entry is used, because Exit For leaves the loop. Any later
        ' entries of that type are ignored. The alignment test trims the value and ignores case,
        ' so " Column Default " also omits text-align and leaves alignment to the browser.
        ' OverlineStyle is inserted as it stands, so it must be a complete declaration ending in a
        ' semicolon, or empty.
        For Each rcs As ReportColumnSetting In mURD.ReportFormatSettings
            If rcs.ReportSectionType = ReportColumnSetting.ReportSectionTypes.AllSection Then
                hasallstyle = True
                sHTML &= "table.bodyStyle td.header{" & vbCrLf & vbCrLf _
                         & "font-family:" & rcs.FontName & ";" & vbCrLf _
                         & "font-size:" & rcs.FontSize & "pt;" & vbCrLf _
                         & "color:" & rcs.FontColor & ";" & vbCrLf _
                         & IIf(rcs.Bold, "font-weight:bold;", "") & vbCrLf _
                         & IIf(rcs.Italic, "font-style:italic;", "") & vbCrLf _
                         & IIf(rcs.Underline1, "text-decoration:underline;", "") & vbCrLf _
                         & rcs.OverlineStyle & vbCrLf _
                         & IIf(rcs.TextAlignment.Trim.ToLower = "column default", "",
                               "text-align:" & rcs.TextAlignment & ";") & vbCrLf _
                         & "cellpadding:0;cellspacing:0;}" & vbCrLf & vbCrLf
                Exit For
            End If
        Next
        ' With no AllSection setting, header cells fall back to Arial 10pt bold, centred.
        If hasallstyle = False Then
            sHTML &= "table.bodyStyle td.header {" & vbCrLf _
                     & "font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;" & vbCrLf _
                     & "}" & vbCrLf & vbCrLf
        End If

        ' sHeader holds only a rule body starting at "{", with no selector. This lets one body be
        ' appended after "table.bodyStyle th" and again after each column's "th.<type>" selector
        ' that has no header settings of its own.
        Dim sHeader As String = ""
        Dim bHeader As Boolean = False

        For Each rcs As ReportColumnSetting In mURD.ReportFormatSettings
            ' Only the first ColumnHeader entry of the report-wide settings shapes sHeader.
            ' Column-level header settings are handled later, per column.
            If rcs.ReportSectionType = ReportColumnSetting.ReportSectionTypes.ColumnHeader Then
                bHeader = True
                sHeader = "{" & "font-family:" & rcs.FontName & ";" & vbCrLf _
                          & "font-size:" & rcs.FontSize & "pt;" & vbCrLf _
                          & "color:" & rcs.FontColor & ";" & vbCrLf _
                          & IIf(rcs.Bold, "font-weight:bold;", "") & vbCrLf _
                          & IIf(rcs.Italic, "font-style:italic;", "") & vbCrLf _
                          & IIf(rcs.Underline1, "text-decoration:underline;", "") & vbCrLf _
                          & rcs.OverlineStyle & vbCrLf _
                          & IIf(rcs.TextAlignment.Trim.ToLower = "column default", "",
                                "text-align:" & rcs.TextAlignment & ";") & vbCrLf
                ' The 2px groove on the bottom edge only draws a rule under the header row. The
                ' closing brace is written in both branches, so the body is always complete.
                If bWithBorders Then
                    sHeader &= "border-style:groove;" & vbCrLf _
                               & "border-bottom-width:2px;" & vbCrLf _
                               & "border-top-width:0px;" & vbCrLf _
                               & "border-right-width:0px;" & vbCrLf _
                               & "border-left-width:0px;" & vbCrLf _
                               & "cellpadding:0;cellspacing:0;}" & vbCrLf & vbCrLf
                Else
                    sHeader &= "cellpadding:0;cellspacing:0;}" & vbCrLf & vbCrLf
                End If
                Exit For
            End If
        Next
        ' Default header body: Arial 8pt bold. With borders it ends in the same bottom-only
        ' groove, just in a different property order.
        If bHeader = False Then
            sHeader = "{" & "font-family:arial;" & vbCrLf _
                      & "font-size:8pt;" & vbCrLf _
                      & "font-weight:bold;" & vbCrLf

            If bWithBorders Then
                sHeader &= "cellpadding:0;cellspacing:0;" & vbCrLf _
                           & "border-style:groove;" & vbCrLf _
                           & "border-bottom-width:2px;" & vbCrLf _
                           & "border-top-width:0px;" & vbCrLf _
                           & "border-right-width:0px;" & vbCrLf _
                           & "border-left-width:0px;}" & vbCrLf & vbCrLf
            Else
                sHeader &= "cellpadding:0;cellspacing:0;}" & vbCrLf & vbCrLf
            End If
        End If

        ' sData is used for text cells and sAmountData for amount cells. Both are built from the
        ' same first ColumnData setting.
        Dim sData As String
        Dim sAmountData As String

        sData = ""
        sAmountData = ""
        Dim bData As Boolean = False
        For Each rcs As ReportColumnSetting In mURD.ReportFormatSettings
            If rcs.ReportSectionType = ReportColumnSetting.ReportSectionTypes.ColumnData Then
                bData = True
                ' "column default" resolves to left here but to right in sAmountData. Only the
                ' text body carries mso-number-format:\@, which Excel reads when it opens the HTML
                ' so that it keeps the cell value as text, such as a code with leading zeros.
                ' Amount cells lack it, so Excel can still treat them as numbers.
                sData = "{" & "font-family:" & rcs.FontName & ";" & vbCrLf _
                        & "font-size:" & rcs.FontSize & "pt;" & vbCrLf _
                        & "color:" & rcs.FontColor & ";" & vbCrLf _
                        & IIf(rcs.Bold, "font-weight:bold;", "") & vbCrLf _
                        & IIf(rcs.Italic, "font-style:italic;", "") & vbCrLf _
                        & IIf(rcs.Underline1, "text-decoration:underline;", "") & vbCrLf _
                        & rcs.OverlineStyle & vbCrLf _
                        & IIf(rcs.TextAlignment.Trim.ToLower = "column default", "text-align:left;",
                              "text-align:" & rcs.TextAlignment & ";") & vbCrLf _
                        & "mso-number-format:\@;" & vbCrLf _
                        & "cellpadding:0;cellspacing:0;}" & vbCrLf & vbCrLf

                sAmountData = "{" & "font-family:" & rcs.FontName & ";" & vbCrLf _
                              & "font-size:" & rcs.FontSize & "pt;" & vbCrLf _
                              & "color:" & rcs.FontColor & ";" & vbCrLf _
                              & IIf(rcs.Bold, "font-weight:bold;", "") & vbCrLf _
                              & IIf(rcs.Italic, "font-style:italic;", "") & vbCrLf _
                              & IIf(rcs.Underline1, "text-decoration:underline;", "") & vbCrLf _
                              & rcs.OverlineStyle & vbCrLf _
                              & IIf(rcs.TextAlignment.Trim.ToLower = "column default", "text-align:right;",
                                    "text-align:" & rcs.TextAlignment & ";") & vbCrLf _
                              & "cellpadding:0;cellspacing:0;}" & vbCrLf & vbCrLf
                Exit For
            End If

        Next
        ' Defaults apply when no ColumnData setting exists: Arial 8pt normal weight, with text
        ' left-aligned and amounts right-aligned.
        If bData = False Then
            sData = "{" & "font-family:arial;" & vbCrLf _
                    & "font-size:8pt;" & vbCrLf _
                    & "font-weight:normal;" & vbCrLf _
                    & "text-align:left;" & vbCrLf _
                    & "mso-number-format:\@;" & vbCrLf _
                    & "cellpadding:0;cellspacing:0;}" & vbCrLf & vbCrLf

            sAmountData = "{" & "font-family:arial;" & vbCrLf _
                          & "font-size:8pt;" & vbCrLf _
                          & "font-weight:normal;" & vbCrLf _
                          & "text-align:right;" & vbCrLf _
                          & "cellpadding:0;cellspacing:0;}" & vbCrLf & vbCrLf
        End If

        ' Four total bodies are derived from one setting. The plain and Amount variants follow
        ' bWithBorders. The NB variants never get a border, whatever bWithBorders says.
        Dim sTotal As String
        Dim sTotalNB As String
        Dim sAmountTotal As String
        Dim sAmountTotalNB As String

        sTotal = ""
        sTotalNB = ""
        sAmountTotal = ""
        sAmountTotalNB = ""

        Dim bTotal As Boolean = False
        For Each rcs As ReportColumnSetting In mURD.ReportFormatSettings
            ' Only the first ColumnTotal entry is used. For text totals, "column default" adds no
            ' text-align, so alignment comes from other rules that match the cell, such as the
            ' plain td rule written later. Amount totals default to right.
            If rcs.ReportSectionType = ReportColumnSetting.ReportSectionTypes.ColumnTotal Then
                bTotal = True
                sTotal = "{" & "font-family:" & rcs.FontName & ";" & vbCrLf _
                         & "font-size:" & rcs.FontSize & "pt;" & vbCrLf _
                         & "color:" & rcs.FontColor & ";" & vbCrLf _
                         & IIf(rcs.Bold, "font-weight:bold;", "") & vbCrLf _
                         & IIf(rcs.Italic, "font-style:italic;", "") & vbCrLf _
                         & IIf(rcs.Underline1, "text-decoration:underline;", "") & vbCrLf _
                         & rcs.OverlineStyle & vbCrLf _
                         & "mso-number-format:\@;" & vbCrLf _
                         & IIf(rcs.TextAlignment.Trim.ToLower = "column default", "",
                               "text-align:" & rcs.TextAlignment & ";") & vbCrLf
                ' The bordered form draws only a 1px groove on top, a line above the totals row.
                If bWithBorders Then
                    sTotal &= "border-style:groove;" & vbCrLf _
                              & "border-bottom-width:0px;" & vbCrLf _
                              & "border-top-width:1px;" & vbCrLf _
                              & "border-right-width:0px;" & vbCrLf _
                              & "border-left-width:0px;" & vbCrLf _
                              & "mso-number-format:\@;" & vbCrLf _
                              & "cellpadding:0;cellspacing:0;}" & vbCrLf & vbCrLf
                Else
                    sTotal &= "cellpadding:0;cellspacing:0;}" & vbCrLf & vbCrLf
                End If

                ' Same font settings as sTotal, but always closed without any border declarations.
                sTotalNB = "{" & "font-family:" & rcs.FontName & ";" & vbCrLf _
                           & "font-size:" & rcs.FontSize & "pt;" & vbCrLf _
                           & "color:" & rcs.FontColor & ";" & vbCrLf _
                           & IIf(rcs.Bold, "font-weight:bold;", "") & vbCrLf _
                           & IIf(rcs.Italic, "font-style:italic;", "") & vbCrLf _
                           & IIf(rcs.Underline1, "text-decoration:underline;", "") & vbCrLf _
                           & rcs.OverlineStyle & vbCrLf _
                           & IIf(rcs.TextAlignment.Trim.ToLower = "column default", "",
                                 "text-align:" & rcs.TextAlignment & ";") & vbCrLf
                sTotalNB &= "cellpadding:0;cellspacing:0;}" & vbCrLf & vbCrLf

                sAmountTotal = "{" & "font-family:" & rcs.FontName & ";" & vbCrLf _
                               & "font-size:" & rcs.FontSize & "pt;" & vbCrLf _
                               & "color:" & rcs.FontColor & ";" & vbCrLf _
                               & IIf(rcs.Bold, "font-weight:bold;", "") & vbCrLf _
                               & IIf(rcs.Italic, "font-style:italic;", "") & vbCrLf _
                               & IIf(rcs.Underline1, "text-decoration:underline;", "") & vbCrLf _
                               & rcs.OverlineStyle & vbCrLf _
                               & IIf(rcs.TextAlignment.Trim.ToLower = "column default", "text-align:right;",
                                     "text-align:" & rcs.TextAlignment & ";") & vbCrLf
                If bWithBorders Then
                    sAmountTotal &= "border-style:groove;" & vbCrLf _
                                    & "border-bottom-width:0px;" & vbCrLf _
                                    & "border-top-width:1px;" & vbCrLf _
                                    & "border-right-width:0px;" & vbCrLf _
                                    & "border-left-width:0px;" & vbCrLf _
                                    & "cellpadding:0;cellspacing:0;}" & vbCrLf & vbCrLf
                Else
                    sAmountTotal &= "cellpadding:0;cellspacing:0;}" & vbCrLf & vbCrLf
                End If

                sAmountTotalNB = "{" & "font-family:" & rcs.FontName & ";" & vbCrLf _
                                 & "font-size:" & rcs.FontSize & "pt;" & vbCrLf _
                                 & "color:" & rcs.FontColor & ";" & vbCrLf _
                                 & IIf(rcs.Bold, "font-weight:bold;", "") & vbCrLf _
                                 & IIf(rcs.Italic, "font-style:italic;", "") & vbCrLf _
                                 & IIf(rcs.Underline1, "text-decoration:underline;", "") & vbCrLf _
                                 & rcs.OverlineStyle & vbCrLf _
                                 & IIf(rcs.TextAlignment.Trim.ToLower = "column default", "text-align:right;",
                                       "text-align:" & rcs.TextAlignment & ";") & vbCrLf
                sAmountTotalNB &= "cellpadding:0;cellspacing:0;}" & vbCrLf & vbCrLf
                Exit For
            End If

        Next
        ' Defaults apply when no ColumnTotal setting exists: Arial 8pt bold, left for text totals
        ' and right for amount totals. Only the non-NB bodies add the top border when bWithBorders
        ' is set.
        If bTotal = False Then
            sTotal = "{" & "font-family:arial;" & vbCrLf _
                     & "font-size:8pt;" & vbCrLf _
                     & "font-weight:bold;" & vbCrLf _
                     & "text-align:left;" & vbCrLf _
                     & "cellpadding:0;cellspacing:0;" & vbCrLf
            If bWithBorders Then
                sTotal &= "border-style:groove;" & vbCrLf _
                          & "border-bottom-width:0px;" & vbCrLf _
                          & "border-top-width:1px;" & vbCrLf _
                          & "border-right-width:0px;" & vbCrLf _
                          & "border-left-width:0px;}" & vbCrLf & vbCrLf
            Else
                sTotal &= "}" & vbCrLf & vbCrLf
            End If

            sTotalNB = "{" & "font-family:arial;" & vbCrLf _
                       & "font-size:8pt;" & vbCrLf _
                       & "font-weight:bold;" & vbCrLf _
                       & "text-align:left;" & vbCrLf _
                       & "}"

            sAmountTotal = "{" & "font-family:arial;" & vbCrLf _
                           & "font-size:8pt;" & vbCrLf _
                           & "font-weight:bold;" & vbCrLf _
                           & "text-align:right;" & vbCrLf _
                           & "cellpadding:0;cellspacing:0;" & vbCrLf
            If bWithBorders Then
                sAmountTotal &= "border-style:groove;" & vbCrLf _
                                & "border-bottom-width:0px;" & vbCrLf _
                                & "border-top-width:1px;" & vbCrLf _
                                & "border-right-width:0px;" & vbCrLf _
                                & "border-left-width:0px;}" & vbCrLf & vbCrLf
            Else
                sAmountTotal &= "}" & vbCrLf & vbCrLf
            End If

            sAmountTotalNB = "{" & "font-family:arial;" & vbCrLf _
                             & "font-size:8pt;" & vbCrLf _
                             & "font-weight:bold;" & vbCrLf _
                             & "text-align:right;" & vbCrLf _
                             & "}"
        End If

        ' The shared total rules are emitted here with a space between the selector and the body's
        ' "{".
        sHTML &= "table.bodyStyle td.Total " & sTotal
        sHTML &= "table.bodyStyle td.amounttotal " & sAmountTotal

        sHTML &= "table.bodyStyle td.TotalNB " & sTotalNB

        ' The generic th rule covers header cells whose class does not match any per-column rule.
        sHTML &= "table.bodyStyle th " & sHeader

        ' One variable serves all three per-column loops below: header, data and totals.
        Dim ucol As UserReportDefinition.URDCol

        Dim hasthstyle As Boolean
        ' hasthstyle is reset for each column. Every ColumnHeader setting on a column emits its
        ' own rule, because there is no Exit For. Where a column has two, both rules are written,
        ' and under the CSS cascade the later one wins for equal selectors. For example, a column
        ' whose ColumnType prints as Balance gets "table.bodyStyle th.Balance{...}".
        For Each ucol In mURD.URDColumns1
            hasthstyle = False
            For Each reportcolumnsettingth As ReportColumnSetting In ucol.ReportColumnSettings
                If reportcolumnsettingth.ReportSectionType = ReportColumnSetting.ReportSectionTypes.ColumnHeader Then
                    hasthstyle = True
                    sHTML &= "table.bodyStyle th." & ucol.ColumnType.ToString & "{" & vbCrLf _
                             & "font-family:" & reportcolumnsettingth.FontName & ";" & vbCrLf _
                             & "font-size:" & reportcolumnsettingth.FontSize & "pt;" & vbCrLf _
                             & "color:" & reportcolumnsettingth.FontColor & ";" & vbCrLf _
                             & IIf(reportcolumnsettingth.Bold, "font-weight:bold;", "") & vbCrLf _
                             & IIf(reportcolumnsettingth.Italic, "font-style:italic;", "") & vbCrLf _
                             & IIf(reportcolumnsettingth.Underline1, "text-decoration:underline;", "") & vbCrLf _
                             & reportcolumnsettingth.OverlineStyle & vbCrLf _
                             & IIf(reportcolumnsettingth.TextAlignment.Trim.ToLower = "column default", "",
                                   "text-align:" & reportcolumnsettingth.TextAlignment & ";") & vbCrLf _
                             & "cellpadding:0;cellspacing:0;" & vbCrLf
                    ' The border and non-border branches close the rule. The body above
                    ' deliberately leaves the brace open.
                    If bWithBorders Then
                        sHTML &= "border-style:groove;" & vbCrLf _
                                 & "border-bottom-width:2px;" & vbCrLf _
                                 & "border-top-width:0px;" & vbCrLf _
                                 & "border-right-width:0px;" & vbCrLf _
                                 & "border-left-width:0px;}" & vbCrLf & vbCrLf
                    Else
                        sHTML &= "}" & vbCrLf & vbCrLf
                    End If

                End If
            Next

            ' A column without its own header setting still gets a th.<type> rule, copied from the
            ' shared header body, so every column's class resolves to some rule.
            If hasthstyle = False Then
                sHTML &= "table.bodyStyle th." & ucol.ColumnType.ToString & sHeader
            End If
        Next


        ' The base td rule uses the shared text-data body. Cells whose class matches no column
        ' rule fall back to it.
        sHTML &= "table.bodyStyle td " & sData

        ' Each column yields two data rules: td.<type> for text and td.Amount<type> for amounts,
        ' the same suffix with an Amount prefix. An Amount class therefore reads like
        ' AmountBalance.
        For Each ucol In mURD.URDColumns1
            Dim hasdatastyle As Boolean = False
            For Each reportcolumnsettingth As ReportColumnSetting In ucol.ReportColumnSettings
                If reportcolumnsettingth.ReportSectionType = ReportColumnSetting.ReportSectionTypes.ColumnData Then
                    hasdatastyle = True


                    ' Column-level data settings are formatted exactly like the shared text body:
                    ' left by default, plus the Excel text format.
                    sHTML &= "table.bodyStyle td." & ucol.ColumnType.ToString & "{" & vbCrLf _
                             & "font-family:" & reportcolumnsettingth.FontName & ";" & vbCrLf _
                             & "font-size:" & reportcolumnsettingth.FontSize & "pt;" & vbCrLf _
                             & "color:" & reportcolumnsettingth.FontColor & ";" & vbCrLf _
                             & IIf(reportcolumnsettingth.Bold, "font-weight:bold;", "") & vbCrLf _
                             & IIf(reportcolumnsettingth.Italic, "font-style:italic;", "") & vbCrLf _
                             & IIf(reportcolumnsettingth.Underline1, "text-decoration:underline;", "") & vbCrLf _
                             & reportcolumnsettingth.OverlineStyle & vbCrLf _
                             & IIf(reportcolumnsettingth.TextAlignment.Trim.ToLower = "column default", "text-align:left;",
                                   "text-align:" & reportcolumnsettingth.TextAlignment & ";") & vbCrLf _
                             & "mso-number-format:\@;" & vbCrLf _
                             & "cellpadding:0;cellspacing:0;}" & vbCrLf & vbCrLf

                    ' The amount rule from the same setting defaults to right and has no Excel
                    ' text format.
                    sHTML &= "table.bodyStyle td.Amount" & ucol.ColumnType.ToString & "{" & vbCrLf _
                             & "font-family:" & reportcolumnsettingth.FontName & ";" & vbCrLf _
                             & "font-size:" & reportcolumnsettingth.FontSize & "pt;" & vbCrLf _
                             & "color:" & reportcolumnsettingth.FontColor & ";" & vbCrLf _
                             & IIf(reportcolumnsettingth.Bold, "font-weight:bold;", "") & vbCrLf _
                             & IIf(reportcolumnsettingth.Italic, "font-style:italic;", "") & vbCrLf _
                             & IIf(reportcolumnsettingth.Underline1, "text-decoration:underline;", "") & vbCrLf _
                             & reportcolumnsettingth.OverlineStyle & vbCrLf _
                             & IIf(reportcolumnsettingth.TextAlignment.Trim.ToLower = "column default", "text-align:right;",
                                   "text-align:" & reportcolumnsettingth.TextAlignment & ";") & vbCrLf _
                             & "cellpadding:0;cellspacing:0;}" & vbCrLf & vbCrLf

                End If
            Next

            ' With no ColumnData setting of its own, the column reuses both shared data bodies
            ' under its two class names.
            If hasdatastyle = False Then
                sHTML &= "table.bodyStyle td." & ucol.ColumnType.ToString & sData
                sHTML &= "table.bodyStyle td.Amount" & ucol.ColumnType.ToString & sAmountData
            End If

        Next

        ' A second shared total rule, under the lower-case class name. Class matching is
        ' case-sensitive in standards-mode HTML, so this and td.Total cover both spellings.
        sHTML &= "table.bodyStyle td.total" & sTotal

        ' Each column yields four total rules: total<type>, totalNB<type>, amounttotal<type> and
        ' amounttotalNB<type>. hasdatastyle is a new variable scoped to this loop and starts False
        ' for each column.
        For Each ucol In mURD.URDColumns1

            Dim hasdatastyle As Boolean = False
            For Each reportcolumnsettingth As ReportColumnSetting In ucol.ReportColumnSettings
                If reportcolumnsettingth.ReportSectionType = ReportColumnSetting.ReportSectionTypes.ColumnTotal Then
                    hasdatastyle = True


                    sHTML &= "table.bodyStyle td.total" & ucol.ColumnType.ToString & "{" & vbCrLf _
                             & "font-family:" & reportcolumnsettingth.FontName & ";" & vbCrLf _
                             & "font-size:" & reportcolumnsettingth.FontSize & "pt;" & vbCrLf _
                             & "color:" & reportcolumnsettingth.FontColor & ";" & vbCrLf _
                             & IIf(reportcolumnsettingth.Bold, "font-weight:bold;", "") & vbCrLf _
                             & IIf(reportcolumnsettingth.Italic, "font-style:italic;", "") & vbCrLf _
                             & IIf(reportcolumnsettingth.Underline1, "text-decoration:underline;", "") & vbCrLf _
                             & reportcolumnsettingth.OverlineStyle & vbCrLf _
                             & IIf(reportcolumnsettingth.TextAlignment.Trim.ToLower = "column default", "text-align:right;",
                                   "text-align:" & reportcolumnsettingth.TextAlignment & ";") & vbCrLf _
                             & "cellpadding:0;cellspacing:0;" & vbCrLf

                    ' Only the total and amounttotal rules honour bWithBorders. The two NB rules
                    ' below are always closed without a border.
                    If bWithBorders Then
                        sHTML &= "border-style:groove;" & vbCrLf _
                                 & "border-bottom-width:0px;" & vbCrLf _
                                 & "border-top-width:1px;" & vbCrLf _
                                 & "border-right-width:0px;" & vbCrLf _
                                 & "border-left-width:0px;}" & vbCrLf & vbCrLf
                    Else
                        sHTML &= "}" & vbCrLf & vbCrLf
                    End If

                    ' Unlike the shared sTotalNB body, which leaves alignment out for "column
                    ' default", the per-column totalNB rule resolves it to left.
                    sHTML &= "table.bodyStyle td.totalNB" & ucol.ColumnType.ToString & "{" & vbCrLf _
                             & "font-family:" & reportcolumnsettingth.FontName & ";" & vbCrLf _
                             & "font-size:" & reportcolumnsettingth.FontSize & "pt;" & vbCrLf _
                             & "color:" & reportcolumnsettingth.FontColor & ";" & vbCrLf _
                             & IIf(reportcolumnsettingth.Bold, "font-weight:bold;", "") & vbCrLf _
                             & IIf(reportcolumnsettingth.Italic, "font-style:italic;", "") & vbCrLf _
                             & IIf(reportcolumnsettingth.Underline1, "text-decoration:underline;", "") & vbCrLf _
                             & reportcolumnsettingth.OverlineStyle & vbCrLf _
                             & IIf(reportcolumnsettingth.TextAlignment.Trim.ToLower = "column default", "text-align:left;",
                                   "text-align:" & reportcolumnsettingth.TextAlignment & ";") & vbCrLf _
                             & "cellpadding:0;cellspacing:0;}" & vbCrLf & vbCrLf

                    sHTML &= "table.bodyStyle td.amounttotal" & ucol.ColumnType.ToString & "{" & vbCrLf _
                             & "font-family:" & reportcolumnsettingth.FontName & ";" & vbCrLf _
                             & "font-size:" & reportcolumnsettingth.FontSize & "pt;" & vbCrLf _
                             & "color:" & reportcolumnsettingth.FontColor & ";" & vbCrLf _
                             & IIf(reportcolumnsettingth.Bold, "font-weight:bold;", "") & vbCrLf _
                             & IIf(reportcolumnsettingth.Italic, "font-style:italic;", "") & vbCrLf _
                             & IIf(reportcolumnsettingth.Underline1, "text-decoration:underline;", "") & vbCrLf _
                             & reportcolumnsettingth.OverlineStyle & vbCrLf _
                             & IIf(reportcolumnsettingth.TextAlignment.Trim.ToLower = "column default", "text-align:right;",
                                   "text-align:" & reportcolumnsettingth.TextAlignment & ";") & vbCrLf _
                             & "cellpadding:0;cellspacing:0;" & vbCrLf

                    If bWithBorders Then
                        sHTML &= "border-style:groove;" & vbCrLf _
                                 & "border-bottom-width:0px;" & vbCrLf _
                                 & "border-top-width:1px;" & vbCrLf _
                                 & "border-right-width:0px;" & vbCrLf _
                                 & "border-left-width:0px;}" & vbCrLf & vbCrLf
                    Else
                        sHTML &= "}" & vbCrLf & vbCrLf
                    End If

                    sHTML &= "table.bodyStyle td.amounttotalNB" & ucol.ColumnType.ToString & "{" & vbCrLf _
                             & "font-family:" & reportcolumnsettingth.FontName & ";" & vbCrLf _
                             & "font-size:" & reportcolumnsettingth.FontSize & "pt;" & vbCrLf _
                             & "color:" & reportcolumnsettingth.FontColor & ";" & vbCrLf _
                             & IIf(reportcolumnsettingth.Bold, "font-weight:bold;", "") & vbCrLf _
                             & IIf(reportcolumnsettingth.Italic, "font-style:italic;", "") & vbCrLf _
                             & IIf(reportcolumnsettingth.Underline1, "text-decoration:underline;", "") & vbCrLf _
                             & reportcolumnsettingth.OverlineStyle & vbCrLf _
                             & IIf(reportcolumnsettingth.TextAlignment.Trim.ToLower = "column default", "text-align:right;",
                                   "text-align:" & reportcolumnsettingth.TextAlignment & ";") & vbCrLf _
                             & "cellpadding:0;cellspacing:0;}" & vbCrLf & vbCrLf


                End If
            Next

            ' Without column-level total settings, all four shared total bodies are copied under
            ' the column's class names.
            If hasdatastyle = False Then
                sHTML &= "table.bodyStyle td.total" & ucol.ColumnType.ToString & sTotal
                sHTML &= "table.bodyStyle td.totalNB" & ucol.ColumnType.ToString & sTotalNB
                sHTML &= "table.bodyStyle td.amounttotal" & ucol.ColumnType.ToString & sAmountTotal
                sHTML &= "table.bodyStyle td.amounttotalNB" & ucol.ColumnType.ToString & sAmountTotalNB
            End If


        Next

        ' Paragraph rules come last. p.big is a larger, bold paragraph.
        sHTML &= "p {font-size:10pt;} p.big {font-size:11pt; font-weight:bold}" & vbCrLf
        ' The BorderAround frame is 2px on the right and bottom and 1px on the top and left. With
        ' groove style this gives a raised, shadowed look.
        sHTML &=
            "p.BorderAround {font-family:Arial;font-size:8pt;text-align:center;border-style:groove;" & vbCrLf _
            & "border-bottom-width:2px;" & vbCrLf _
            & "border-top-width:1px;" & vbCrLf _
            & "border-right-width:2px;" & vbCrLf _
            & "border-left-width:1px;}"
        ' Closes the style element opened at the start. The caller places the returned string
        ' inside the page head.
        sHTML &= "</style>" & vbCrLf

        Return sHTML

    End Function

    ''' <summary>
    ''' Returns the name with markup tags removed and characters that are invalid in Windows file
    ''' names dropped. Passing Nothing makes Regex.Replace throw ArgumentNullException.
    ''' </summary>
    Public Function FilterFilename(sFilename As String) As String
        ' The lazy "?" stops each match at the first ">". Without it, "<b>x</b>" would be consumed
        ' as one tag, text included.
        Dim htmlPattern As String = "<.*?>"
        ' The class covers backslash, slash, colon, asterisk, question mark, double quote, angle
        ' brackets and pipe.
        Dim specialsPattern As String = "[\\\/:\*\?""<>|]"
        Dim rgxHTML As Regex = New Regex(htmlPattern)
        Dim rgxChars As Regex = New Regex(specialsPattern)

        ' Tags are replaced first, so their angle brackets go as part of a whole tag. If
        ' characters were stripped first, tag names such as "b" would be left in the name. A lone
        ' "<" with no closing ">" is not a tag; the character pass removes it instead.
        Dim tempName As String = rgxHTML.Replace(sFilename, " ")
        ' Only one pass of doubled-space collapsing is done. For example, "Sales
        ' <b>West</b>/North" becomes "Sales  West /North", then "Sales  West North", then "Sales
        ' West North". A run of three or four spaces shrinks to two rather than one.
        Return rgxChars.Replace(tempName, "").ToString().Replace("  ", " ")

    End Function

    ''' <summary>
    ''' Writes the bucket counts into the empty sCur, s30, s60 and s90 header spans, e.g.
    ''' &lt;span id="s30"&gt; (4)&lt;/span&gt;.
    ''' </summary>
    Friend Sub FillCountSpans(sb As System.Text.StringBuilder, cur As Object, d30 As Object, d60 As Object, d90 As Object)
        ' StringBuilder.Replace changes every occurrence of the exact empty span, including the
        ' double-quoted id and no inner whitespace. Once a span is filled it no longer matches, so
        ' calling this again leaves the text unchanged. Each count is converted with ToString, so
        ' none of the four may be Nothing.
        sb.Replace("<span id=""sCur""></span>", "<span id=""sCur""> (" & cur.ToString & ")</span>")
        sb.Replace("<span id=""s30""></span>", "<span id=""s30""> (" & d30.ToString & ")</span>")
        sb.Replace("<span id=""s60""></span>", "<span id=""s60""> (" & d60.ToString & ")</span>")
        sb.Replace("<span id=""s90""></span>", "<span id=""s90""> (" & d90.ToString & ")</span>")
    End Sub

End Module
