' Supplies event handlers for a send-letter form built on a DevExpress XtraForm: custom ordering
' for the dgMain grid, a reusable print help window, checkbox and toggle wiring, and a background
' export. Lot and unit number columns sort by their leading number with a text fallback. Unit and
' mailing address columns sort by street name, direction, house number and unit number, read from
' the SendLetterRecipient held in each row's Tag. The export runs Export on the bwExport worker,
' sends its progress messages to the fStatus form's label, and closes that form when the worker
' finishes. The column prefix option is saved through mColSett and SaveSettings only while
' mbLoadingSettings is false, so applying loaded settings does not write them back.
Imports APClasses
Imports CaliberPrinting
Imports CommonClasses
Imports Common_Objects
Imports DevExpress.Utils
Imports AlmeVo
Imports System.Text.RegularExpressions

Partial Public Class frmSendLetter2
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Only the four named columns (matched by trimmed, lower-cased header text) set e.Handled;
    ''' every other column keeps the grid's default comparison.
    ''' </summary>
    Private Sub dgMain_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles dgMain.SortCompare
        If e.Column.HeaderText.Trim().ToLower() = "lot number" Or e.Column.HeaderText.Trim().ToLower() = "unit number" Then
            'sorting method for lot/unit numbers
            Dim cell1numvalue As Decimal = 0.0
            Dim cell1alphavalue As String
            Dim cell2numvalue As Decimal = 0.0
            Dim cell2alphavalue As String

            cell1alphavalue = CType(e.CellValue1, String)
            cell2alphavalue = CType(e.CellValue2, String)

            ' Takes the longest numeric prefix as the sort number: "12A" tries "1" (1), then "12"
            ' (12), then stops at "12A", giving 12; a value starting with a letter such as "B5"
            ' keeps 0.
            If IsNumeric(cell1alphavalue) Then
                cell1numvalue = CType(cell1alphavalue, Decimal)
            Else
                For i As Integer = 1 To cell1alphavalue.Length
                    If IsNumeric(cell1alphavalue.Substring(0, i)) Then
                        cell1numvalue = CType(cell1alphavalue.Substring(0, i), Decimal)
                    Else
                        ' Holds the text from the first non-numeric character on, e.g. "A" for
                        ' "12A".
                        cell1alphavalue = cell1alphavalue.Substring(i - 1)
                        Exit For
                    End If
                Next
            End If
            If IsNumeric(cell2alphavalue) Then
                cell2numvalue = CType(cell2alphavalue, Decimal)
            Else
                For i As Integer = 1 To cell2alphavalue.Length
                    If IsNumeric(cell2alphavalue.Substring(0, i)) Then
                        cell2numvalue = CType(cell2alphavalue.Substring(0, i), Decimal)
                    Else
                        cell2alphavalue = cell2alphavalue.Substring(i - 1)
                        Exit For
                    End If
                Next
            End If

            ' Numbers decide first, so "9" sorts before "10"; equal numbers such as "12A" and
            ' "12B" fall back to comparing the full original cell text.
            If cell1numvalue > cell2numvalue Then
                e.SortResult = 1
            ElseIf cell1numvalue < cell2numvalue Then
                e.SortResult = -1
            Else
                e.SortResult = String.Compare(CStr(e.CellValue1), CStr(e.CellValue2))
            End If
            e.Handled = True
        ElseIf e.Column.HeaderText.Trim.ToLower = "unit address" Or e.Column.HeaderText.Trim.ToLower = "mailing address" Then
            'sort address numerically (using street number before name)
            Dim rowhascustomtag As Boolean = False
            Dim sortresult As Integer = 0


            ' Both rows need a SendLetterRecipient tag; otherwise sortresult stays 0, and the rows
            ' are reported as equal and still marked handled.
            If dgMain.Rows(e.RowIndex1).Tag IsNot Nothing And dgMain.Rows(e.RowIndex2).Tag IsNot Nothing Then
                If TypeOf (dgMain.Rows(e.RowIndex1).Tag) Is SendLetterRecipient And TypeOf (dgMain.Rows(e.RowIndex2).Tag) Is SendLetterRecipient Then
                    rowhascustomtag = True
                End If
            End If

            If rowhascustomtag Then
                Dim row1addy As Address
                Dim row2addy As Address
                If e.Column.HeaderText.Trim.ToLower = "unit address" Then
                    row1addy = CType(dgMain.Rows(e.RowIndex1).Tag, SendLetterRecipient).UnitAddress
                    row2addy = CType(dgMain.Rows(e.RowIndex2).Tag, SendLetterRecipient).UnitAddress
                Else
                    row1addy = CType(dgMain.Rows(e.RowIndex1).Tag, SendLetterRecipient).MailingAddress
                    row2addy = CType(dgMain.Rows(e.RowIndex2).Tag, SendLetterRecipient).MailingAddress
                End If
                Dim row1streetname As String = ""
                Dim row1streetdir As String = ""
                Dim row2streetname As String = ""
                Dim row2streetdir As String = ""
                Dim row1num As Integer
                Dim row2num As Integer

                ' The lazy Dir group takes the first word after the number. "123 N Main St" gives
                ' 123, "N" and "Main St", while "123 Main St" gives 123, "Main" and "St".
                Dim row1mtch As Match = Regex.Match(row1addy.Address1, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
                row1num = xNullFunctions.iNull(row1mtch.Groups("StreetNum").Value, 0, True)
                row1streetdir = row1mtch.Groups("Dir").Value
                row1streetname = row1mtch.Groups("StreetName").Value

                'attempt to account for directional prefixes that might interfere with proper sorting order
                Select Case row1streetdir.Trim.ToLower
                    Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                    Case Else
                        ' A captured word that is not a direction is joined back onto the street
                        ' name, so "Main" plus "St" becomes "Main St" with an empty direction.
                        row1streetname = row1streetdir & " " & row1streetname
                        row1streetdir = ""
                End Select

                ' Parses the second row's address the same way as the first, including the
                ' direction check.
                Dim row2mtch As Match = Regex.Match(row2addy.Address1, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
                row2num = xNullFunctions.iNull(row2mtch.Groups("StreetNum").Value, 0, True)
                row2streetdir = row2mtch.Groups("Dir").Value
                row2streetname = row2mtch.Groups("StreetName").Value

                'attempt to account for directional prefixes that might interfere with proper sorting order
                Select Case row2streetdir.Trim.ToLower
                    Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                    Case Else
                        row2streetname = row2streetdir & " " & row2streetname
                        row2streetdir = ""
                End Select

                ' Keys are compared in this order: street name, then direction, then house number.
                ' So "95 Main St" comes before "120 Main St", and "5 N Oak" against "5 S Oak" is
                ' decided by direction.
                sortresult = String.Compare(row1streetname, row2streetname)

                If sortresult = 0 Then
                    sortresult = String.Compare(row1streetdir, row2streetdir)
                    If sortresult = 0 Then
                        If row1num > row2num Then
                            sortresult = 1
                        ElseIf row1num < row2num Then
                            sortresult = -1
                        Else
                            ' Unit numbers are compared as integers only when both parse, so "2"
                            ' against "10" gives -1. An empty or non-numeric unit makes
                            ' Integer.Parse throw, which is caught and switches to text
                            ' comparison.
                            Dim unitnumsareints As Boolean = True
                            Dim row1unitintval As Integer
                            Dim row2unitintval As Integer

                            Try
                                row1unitintval = Integer.Parse(row1addy.UnitNumber)
                            Catch ex As Exception
                                unitnumsareints = False
                            End Try
                            Try
                                row2unitintval = Integer.Parse(row2addy.UnitNumber)
                            Catch ex As Exception
                                unitnumsareints = False
                            End Try

                            If unitnumsareints Then
                                If row1unitintval > row2unitintval Then
                                    sortresult = 1
                                ElseIf row1unitintval < row2unitintval Then
                                    sortresult = -1
                                Else
                                    sortresult = 0
                                End If
                            Else
                                ' Two empty unit numbers count as equal; in VB a Nothing string
                                ' also equals "" in this test.
                                If row1addy.UnitNumber <> "" Or row2addy.UnitNumber <> "" Then
                                    sortresult = String.Compare(row1addy.UnitNumber, row2addy.UnitNumber)
                                Else
                                    sortresult = 0
                                End If
                            End If
                        End If
                    End If
                End If

            End If

            e.SortResult = sortresult
            e.Handled = True
        End If
    End Sub

    Private Sub btnPrintHelp_Click(sender As Object, e As EventArgs) Handles btnPrintHelp.Click
        ' Reuses one help window and creates a new one when none exists yet or the previous one
        ' was closed and disposed; Show keeps it non-modal.
        If frmPOHelp Is Nothing Then frmPOHelp = New frmSendLetter2POHelp
        If frmPOHelp.IsDisposed Then frmPOHelp = New frmSendLetter2POHelp
        frmPOHelp.Show()
        frmPOHelp.BringToFront()
    End Sub

    Private Sub chkSaveOnly_CheckedChanged(sender As Object, e As EventArgs) Handles chkSaveOnly.CheckedChanged
        'if save only is unchecked, email sending is disabled and gets unchecked
        chkSendEmails.Enabled = chkSaveOnly.Checked
        ' Clearing the check as well keeps the disabled box from staying checked.
        If Not chkSaveOnly.Checked Then
            chkSendEmails.Checked = False
        End If
    End Sub

    Private Sub bwExport_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwExport.DoWork
        ' Runs Export on the worker thread, so the export does not block the form.
        Export()
    End Sub

    Private Sub bwExport_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwExport.ProgressChanged
        'updates status bar during export
        If e.UserState.ToString <> "" Then
            ' ProgressChanged is raised on the thread that started the worker, so the status label
            ' can be set directly; an empty message leaves the current text.
            fStatus.lblMessage.Text = e.UserState.ToString
        End If
    End Sub

    Private Sub bwExport_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwExport.RunWorkerCompleted
        'close the status form
        If fStatus IsNot Nothing Then
            ' RunWorkerCompleted fires whether Export finished normally or threw, so the status
            ' window is closed in both cases.
            fStatus.Close()
        End If
    End Sub

    Private Sub chkShowColumnPrefixOptions_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowColumnPrefixOptions.CheckedChanged
        'update setting
        If Not mbLoadingSettings AndAlso mColSett IsNot Nothing Then
            mColSett.ShowColumnPrefixOptions = chkShowColumnPrefixOptions.Checked
            SaveSettings()
        End If
    End Sub

    Private Sub tsSelectionMode_Toggled(sender As Object, e As EventArgs) Handles tsSelectionMode.Toggled
        'toggles between regular selection and row selection
        mbUseSelectedRows = tsSelectionMode.IsOn
        dgMain.MultiSelect = tsSelectionMode.IsOn
    End Sub
End Class
