' Custom sorting for the main grid's Address, Lot # and Unit # columns, three combo-box loaders
' that fill posting codes, transaction accounts and cost centers from stored procedures keyed on
' the current client's ID, and the radio handler that enables the fixed-value box. Every method
' follows the same pattern: it logs entry, times its body with a stopwatch, logs and rethrows any
' exception, and logs the elapsed time in Finally under "AR.Billing Entry". The loaders read
' mCurClient, so it must be set before they run. Each loader clears its combo first, so calling it
' again replaces the list instead of appending to it.
Imports System.Reflection
Imports ControlsLib
Imports AlmeVo

Partial Public Class frmBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Only the Address, Lot # and Unit # columns are handled here; for any other column e.Handled
    ''' stays False, so the grid falls back to its default comparison.
    ''' </summary>
    Private Sub dgMain_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles dgMain.SortCompare
        ' sorts Address column by street name, direction and unit number
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim t1 As Integer
        Dim stopwatch = Diagnostics.Stopwatch.StartNew()
        Try

            t1 = 0
            Select Case e.Column.HeaderText
                Case "Address"

                    Dim am1 As System.Text.RegularExpressions.Match
                    Dim street_dir1 As String
                    Dim street_name1 As String

                    Dim am2 As System.Text.RegularExpressions.Match
                    Dim street_dir2 As String
                    Dim street_name2 As String


                    ' get components of address 1
                    street_name1 = ""
                    street_dir1 = ""
                    street_name2 = ""
                    street_dir2 = ""
                    ' The lazy Dir group stops at the first space it can, so for "123 N Main St"
                    ' Dir is "N" and StreetName is "Main St", but for "123 Main St" Dir becomes
                    ' "Main" and StreetName "St". The Select below repairs the second case. When
                    ' nothing matches, every group is an empty string.
                    am1 = System.Text.RegularExpressions.Regex.Match(e.CellValue1, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
                    t1 = xNullFunctions.iNull(am1.Groups("StreetNum").Value)
                    street_dir1 = am1.Groups("Dir").Value
                    street_name1 = am1.Groups("StreetName").Value
                    ' Only recognised direction tokens (abbreviations, full words, dotted
                    ' abbreviations) are kept as a direction. Any other Dir value was really the
                    ' first word of the street name, so it is joined back on. "Main" + "St"
                    ' becomes "Main St" with an empty direction.
                    Select Case street_dir1.Trim.ToLower
                        Case "n", "s", "e", "w", "ne", "nw", "se", "sw"
                        Case "north", "south", "east", "west"
                        Case "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                        Case Else
                            street_name1 = street_dir1 & " " & street_name1
                            street_dir1 = ""
                    End Select

                    ' get components of address 2
                    am2 = System.Text.RegularExpressions.Regex.Match(e.CellValue2, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
                    t1 = xNullFunctions.iNull(am2.Groups("StreetNum").Value)
                    street_dir2 = am2.Groups("Dir").Value
                    street_name2 = am2.Groups("StreetName").Value
                    ' The same direction repair as for address 1. Both sides must be normalised
                    ' the same way or equal streets would compare unequal.
                    Select Case street_dir2.Trim.ToLower
                        Case "n", "s", "e", "w", "ne", "nw", "se", "sw"
                        Case "north", "south", "east", "west"
                        Case "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                        Case Else
                            street_name2 = street_dir2 & " " & street_name2
                            street_dir2 = ""
                    End Select
                    ' street numbers comparison not needed since all have street numbers currently


                    ' compare street name
                    t1 = String.Compare(street_name1, street_name2)

                    If t1 = 0 Then
                        ' compare street directions
                        t1 = String.Compare(street_dir1, street_dir2)
                        If t1 = 0 Then
                            ' compare unit #
                            If dgMain.Rows(e.RowIndex1).Cells(colUnitNumber.Index).Value > dgMain.Rows(e.RowIndex2).Cells(colUnitNumber.Index).Value Then
                                t1 = 1
                            ElseIf dgMain.Rows(e.RowIndex1).Cells(colUnitNumber.Index).Value < dgMain.Rows(e.RowIndex2).Cells(colUnitNumber.Index).Value Then
                                t1 = -1
                            Else
                                t1 = 0
                            End If
                        End If

                    End If

                    ' Setting Handled makes the grid use SortResult in place of its own
                    ' comparison.
                    e.SortResult = t1
                    e.Handled = True

                ' Values are compared as integers only when both cells parse, so "9" sorts before
                ' "10". If either fails, as with "12A" against "3", both are compared as text,
                ' where "10" would sort before "9".
                Case "Lot #", "Unit #"
                    ' compare integer values if possible
                    Dim tryInt As Boolean

                    Dim int1 As Integer
                    Dim int2 As Integer

                    ' try to see if values are integers
                    tryInt = True
                    ' Each parse is guarded separately, so a blank or non-numeric value in either
                    ' cell switches the comparison to text.
                    Try
                        int1 = Integer.Parse(dgMain.Rows(e.RowIndex1).Cells(e.Column.Index).Value)
                    Catch ex As Exception
                        tryInt = False
                    End Try
                    Try
                        int2 = Integer.Parse(dgMain.Rows(e.RowIndex2).Cells(e.Column.Index).Value)
                    Catch ex As Exception
                        tryInt = False
                    End Try

                    If tryInt Then
                        ' compare integer values
                        If int1 > int2 Then
                            t1 = 1
                        ElseIf int1 < int2 Then
                            t1 = -1
                        Else
                            t1 = 0
                        End If
                    ElseIf dgMain.Rows(e.RowIndex1).Cells(e.Column.Index).Value <> "" Or dgMain.Rows(e.RowIndex2).Cells(e.Column.Index).Value <> "" Then
                        t1 = String.Compare(dgMain.Rows(e.RowIndex1).Cells(e.Column.Index).Value, dgMain.Rows(e.RowIndex2).Cells(e.Column.Index).Value)
                    Else
                        t1 = 0
                    End If

                    e.SortResult = t1
                    e.Handled = True
            End Select
        Catch ex As Exception
            ' The exception is logged with this method and rethrown unchanged, and Finally still
            ' records the elapsed time.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(),
                stopwatch.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    Private Sub LoadPostingCodes()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Entry", False)
        Dim DS As DataSet
        Dim PostingCode As CaliberData.PostingCode
        Dim dr As DataRow
        Dim ErrStr As String
        Dim FillSQL As String = ""
            Dim stopwatch = Diagnostics.Stopwatch.StartNew()
            Try

                DS = New DataSet
                ErrStr = ""

                ' The client ID goes straight into the EXEC text, so the procedure returns only
                ' the current client's posting codes.
                FillSQL = "EXEC LoadPostingCodes " & xNullFunctions.iNull(mCurClient.ClientID, 1)
                DT.SelectFill(FillSQL, "PC", DS, ErrStr)

                ' Clearing first keeps repeated loads, such as after a client change, from
                ' duplicating entries.
                cboPostingCodes.Items.Clear()

                For Each dr In DS.Tables("PC").Rows
                    ' Each row is wrapped in a PostingCode object. The combo holds these objects,
                    ' not plain strings, so selection code can read the code's data directly.
                    PostingCode = New CaliberData.PostingCode(dr)
                    cboPostingCodes.Items.Add(PostingCode)
                Next
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                stopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(),
                    stopwatch.ElapsedMilliseconds, "AR.Billing Entry")
            End Try
    End Sub

    ''' <summary>
    ''' Only transaction accounts with a live link are offered. Each row is wrapped, its default
    ''' flag is copied, and the account is added when the link is valid.
    ''' </summary>
    Private Sub LoadTransactionAccounts()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Entry", False)
        Dim DS As DataSet
        Dim ta As Common_Objects.TransactionAccount
        Dim dr As DataRow
        Dim ErrStr As String
        Dim FillSQL As String = ""
            Dim stopwatch = Diagnostics.Stopwatch.StartNew()
            Try

                DS = New DataSet
                ErrStr = ""

                FillSQL = "EXEC LoadClientTransactionAccounts " & xNullFunctions.iNull(mCurClient.ClientID, 1)
                DT.SelectFill(FillSQL, "TA", DS, ErrStr)

                cboTransactionAccounts.Items.Clear()

                For Each dr In DS.Tables("TA").Rows
                    ta = New Common_Objects.TransactionAccount(dr)
                    ta.IsDefault = xNullFunctions.bNull(dr("IsDefault"))
                    ' An account is linked when its LinkID is positive and the link is not flagged
                    ' deleted. LinkID 7 with LinkIsDeleted False is added, while LinkID 0, or a
                    ' deleted link, is skipped.
                    ta.IsLinked = (xNullFunctions.iNull(dr("LinkID")) > 0 And Not xNullFunctions.bNull(dr("LinkIsDeleted")))
                    If ta.IsLinked Then
                        cboTransactionAccounts.Items.Add(ta)
                    End If
                Next
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                stopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(),
                    stopwatch.ElapsedMilliseconds, "AR.Billing Entry")
            End Try
    End Sub

    Private Sub LoadCostCenters()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Entry", False)
        Dim DS As DataSet
        Dim li As Common_Objects.ListItem
        Dim dr As DataRow
        Dim ErrStr As String
        Dim SelectSQL As String
            Dim stopwatch = Diagnostics.Stopwatch.StartNew()
            Try

                DS = New DataSet
                ErrStr = ""
                SelectSQL = ""

                SelectSQL = "EXEC LoadCostCenters " & xNullFunctions.iNull(mCurClient.ClientID, 1)
                DT.SelectFill(SelectSQL, "CC", DS, ErrStr)

                cboCostCenters.Items.Clear()

                ' A blank entry with value 0 goes in first so the user can leave the cost center
                ' unselected.
                li = New Common_Objects.ListItem("", 0)
                cboCostCenters.Items.Add(li)
                For Each dr In DS.Tables("CC").Rows
                    ' The display text puts the cost center number before the name only when the
                    ' number is positive. Number 42 with name "Parts" shows "42 - Parts", and
                    ' number 0 shows just "Parts". The item's value is CostCenterID.
                    li = New Common_Objects.ListItem(IIf(xNullFunctions.iNull(dr("CostCenterNumber")) > 0, xNullFunctions.iNull(dr("CostCenterNumber")) & " - ", "") & xNullFunctions.sNull(dr("CostCenterName")), xNullFunctions.iNull(dr("CostCenterID")))
                    cboCostCenters.Items.Add(li)
                Next
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                stopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(),
                    stopwatch.ElapsedMilliseconds, "AR.Billing Entry")
            End Try
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler. Whichever one fires, txtFixed is enabled exactly when
    ''' rFixed is checked, so the box follows the current choice.
    ''' </summary>
    Private Sub rFixed_CheckedChanged(sender As Object, e As System.EventArgs) Handles rAuto.CheckedChanged, rFixed.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim stopwatch = Diagnostics.Stopwatch.StartNew()
        Try
            txtFixed.Enabled = rFixed.Checked
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(),
                stopwatch.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub


End Class
