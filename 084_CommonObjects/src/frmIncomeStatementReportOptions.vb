' Dialog that collects a date range and a set of cost centers for an income statement report. The
' constructor sets the range to the previous calendar month, fills the checked list from the
' LoadCostCenters stored procedure, and can hide the date pickers. OK requires at least one
' checked cost center, widens the dates to whole days and closes the dialog. The caller then reads
' FromDate, ToDate and SelectedCostCenters.
Imports ThemeTools
Imports AlmeVo
Imports AlmeVo.Globals
Imports SharedObjects.Globals
Public Class frmIncomeStatementReportOptions
    ''' <summary>With the dates shown and no cost-center list passed.</summary>
    Public Sub New(iClientID As Integer)
        Me.New(iClientID, False, Nothing)
    End Sub

    Sub New(iClientID As Integer, bHideDates As Boolean, arCCIDS As ArrayList)

        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = Favicon
        ' Must be set before LoadCostCenters runs, because the stored procedure call reads
        ' mClientID.
        mClientID = iClientID
        ' If today is the 15th, From becomes the 1st of last month and To becomes the last day of
        ' last month at 23:59.
        dtpFrom.Value = New DateTime(Date.Today.Year, Date.Today.Month, 1).AddMonths(-1)
        dtpTo.Value = New DateTime(Date.Today.Year, Date.Today.Month, 1).AddMinutes(-1)
        LoadCostCenters(arCCIDS)

        If bHideDates Then
            'Shift the CC listbox up
            With clbCostCenters
                ' Grows the list by the gap it moves up, so its bottom edge stays put. With a list
                ' top of 120 and a picker top of 40, it gains 80 pixels.
                .Height = clbCostCenters.Height + (clbCostCenters.Top - dtpFrom.Top)
                clbCostCenters.Top = dtpFrom.Top
            End With
            lblCostCenters.Top = lblTop.Top

            'Hide the date controls
            lblTop.Visible = False
            lblBottom.Visible = False
            dtpFrom.Visible = False
            dtpTo.Visible = False
        End If

    End Sub

    Private Sub LoadCostCenters(ByVal arCCIDS As ArrayList)

        Dim dsCostCenters As New DataSet
        Dim sError As String = ""
        Dim sSQL As String = ""

        Try
            sSQL = "EXEC LoadCostCenters " & xNullFunctions.iNull(mClientID, 1, True)
            ' When SelectFill returns False, sError is shown and the list is left empty.
            If Not DT.SelectFill(sSQL, "CC", dsCostCenters, sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                Return
            End If
            ' The "NONE" entry has ID 0 and is always added first. It is checked when no list is
            ' passed or the list contains 0.
            Dim CCNone As New SharedObjects.ComboObj(0, "NONE")
            If arCCIDS IsNot Nothing Then
                If arCCIDS.Contains(0) Then
                    clbCostCenters.Items.Add(CCNone, True)
                Else
                    clbCostCenters.Items.Add(CCNone, False)
                End If
            Else
                clbCostCenters.Items.Add(CCNone, True)
            End If


            For Each dr As DataRow In dsCostCenters.Tables("CC").Rows
                Dim BC As New SharedObjects.ComboObj(CInt(xNullFunctions.iNull(dr("CostCenterID"), 0, True)),
                                     xNullFunctions.sNull(dr("CostCenterNumber"), 0, True) & " - " & xNullFunctions.sNull(dr("CostCenterName"), 0, True))
                ' With Nothing, every entry starts checked. A passed list checks only the IDs it
                ' contains, so an empty list leaves everything unchecked.
                If arCCIDS IsNot Nothing Then
                    If arCCIDS.Contains(BC.ID) Then
                        clbCostCenters.Items.Add(BC, True)
                    Else
                        clbCostCenters.Items.Add(BC, False)
                    End If
                Else
                    clbCostCenters.Items.Add(BC, True)
                End If

            Next dr
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If clbCostCenters.CheckedItems.Count = 0 Then
            MsgBox("You must select at least 1 cost center in order to run this report.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If

        ' Time parts are reset so the range covers the whole of both days, from midnight through
        ' 23:59:59.
        mFromDate = dtpFrom.Value
        mFromDate = New DateTime(mFromDate.Year, mFromDate.Month, mFromDate.Day, 0, 0, 0)

        mToDate = dtpTo.Value
        mToDate = New DateTime(mToDate.Year, mToDate.Month, mToDate.Day, 23, 59, 59)

        ' Setting DialogResult closes the modal dialog. After Cancel, both dates keep their
        ' default Date value.
        Me.DialogResult = DialogResult.OK
    End Sub

    Dim mFromDate As Date
    Public ReadOnly Property FromDate() As DateTime
        Get
            Return mFromDate
        End Get
    End Property

    Dim mToDate As Date
    Public ReadOnly Property ToDate() As DateTime
        Get
            Return mToDate
        End Get
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub


    ''' <summary>
    ''' Rebuilt from the checked items on each read. The cast holds because LoadCostCenters adds
    ''' only ComboObj items.
    ''' </summary>
    Public ReadOnly Property SelectedCostCenters() As ArrayList
        Get
            Dim arResults As New ArrayList
            For Each CC As SharedObjects.ComboObj In clbCostCenters.CheckedItems()
                arResults.Add(CC.ID)
            Next
            Return arResults
        End Get
    End Property

    Private Sub frmIncomeStatementReportOptions_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

#Region "GUI Methods"
    Dim mClientID As Integer = 0


    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        clbCostCenters.CheckAll()
        ' Forcing the box back to checked raises CheckedChanged once more, but then it no longer
        ' changes. Every click therefore checks all entries.
        chkCheckAll.Checked = True
    End Sub

    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        clbCostCenters.UnCheckAll()
        ' Mirrors the check-all box: the box is held unchecked, and each click unchecks all
        ' entries.
        chkUncheckAll.Checked = False
    End Sub

#End Region
End Class
