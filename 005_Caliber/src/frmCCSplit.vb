' A dialog that lets a user split a fixed total amount across a client's cost centers in a grid
' and returns the split as per-cost-center totals. The constructor loads the client's cost centers
' and then fills rows, either from previously saved totals or with one row per cost center holding
' the whole amount on the first row. Each added row gets its combo bound to the cost center list
' and an amount equal to what is still unassigned. Save checks that every row has a cost center
' and that the amounts sum exactly to the total, merges rows into CCTotal objects, exposes them
' through ARCCTotals and closes with OK.
Imports DevExpress.XtraEditors

Imports Common_Objects
Imports AlmeVo
Imports SharedObjects
Imports ThemeTools
Imports System.Linq


Public Class frmCCSplit
    Inherits XtraForm

    Private mCurClientID As Integer = 0
    Private mTotalAmount As Decimal = CDec(0)
    Private mARCostCenters As ArrayList
    Private mARCCTotals As New ArrayList

    ''' <summary>
    ''' Set only while the constructor restores saved rows, and CellEndEdit exits early during that
    ''' time.
    ''' </summary>
    Private bLoadingRows As Boolean = False

    Public Sub New(ByVal iClientID As Integer, ByVal dTotalAmount As Decimal, ByVal arCCTotals As ArrayList)
        MyBase.New()
        mCurClientID = iClientID
        mTotalAmount = dTotalAmount

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        'This also fills out the cost centers
        LoadCostCenters()

        ' An empty list is treated like Nothing, so the default one-row-per-cost-center layout is
        ' used instead.
        If arCCTotals IsNot Nothing AndAlso arCCTotals.Count = 0 Then arCCTotals = Nothing
        If arCCTotals IsNot Nothing Then
            bLoadingRows = True
            ' Every element must be a CCTotal or the loop's conversion throws.
            For Each X As CCTotal In arCCTotals
                dgMain.Rows.Add()
                With dgMain.Rows(dgMain.Rows.Count - 1)
                    .Cells.Item(0).Value = X.CCID
                    .Cells.Item(1).Value = X.Amount
                End With
            Next X
            bLoadingRows = False
        ElseIf mARCostCenters IsNot Nothing Then
            ' Only the first row receives the total; for a total of 100 and three cost centers the
            ' rows read 100, 0 and 0.
            Dim curAmt As Decimal = mTotalAmount
            For Each lItem As ListItem In mARCostCenters
                dgMain.Rows.Add()
                With dgMain.Rows(dgMain.Rows.Count - 1)
                    .Cells.Item(0).Value = lItem.Value
                    .Cells.Item(1).Value = curAmt
                    curAmt = 0
                End With
            Next lItem
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty list until Save succeeds, then the merged totals built there.
    ''' </summary>
    Public ReadOnly Property ARCCTotals() As ArrayList
        Get
            ARCCTotals = mARCCTotals
        End Get
    End Property

    Private Sub LoadCostCenters()
        ' With no positive client ID no query runs and mARCostCenters stays Nothing, so the
        ' constructor adds no default rows.
        If mCurClientID <= 0 Then Exit Sub

        Dim DS As New DataSet
        Dim sProc, sError As String
        sProc = ""
        sError = ""
        sProc = "EXEC LoadCostCenters " & xNullFunctions.iNull(mCurClientID, 1, True)
        If Not Globals.DT.SelectFill(sProc, "CC", DS, sError) Then
            MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        mARCostCenters = New ArrayList
        For Each drCC As DataRow In DS.Tables("CC").Rows
            ' Display text is "number - name", with the separator only when both parts are
            ' non-empty; the value is CostCenterID, which is what column 0 stores and Save reads
            ' back.
            Dim newCC As New ListItem(xNullFunctions.sNull(drCC.Item("CostCenterNumber"), 0, True) & IIf(xNullFunctions.sNull(drCC.Item("CostCenterNumber"), 0, True) = "" Or xNullFunctions.sNull(drCC.Item("CostCenterName"), 0, True) = "", "", " - ") & xNullFunctions.sNull(drCC.Item("CostCenterName"), 0, True), xNullFunctions.iNull(drCC.Item("CostCenterID"), 0, True))
            mARCostCenters.Add(newCC)
        Next drCC
    End Sub

    Private Sub dgMain_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellEndEdit
        If bLoadingRows Then Exit Sub
    End Sub

    Private Sub dgMain_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgMain.RowsAdded
        Dim dgcb As DataGridViewComboBoxCell
        dgcb = dgMain.Rows.Item(e.RowIndex).Cells.Item(dgMain.Columns.IndexOf(colCostCenter))
        ' Retries the load if it failed or was skipped earlier; the list can still be Nothing
        ' afterwards.
        If mARCostCenters Is Nothing Then LoadCostCenters()
        dgcb.DataSource = mARCostCenters
        dgcb.ValueMember = "Value"
        dgcb.DisplayMember = "Text"

        ' The remaining amount is the total minus every row's amount, new row included, with
        ' conversion errors skipped; for a total of 100 and an existing row of 60 the new row gets
        ' 40.
        Dim totalInt As Decimal = mTotalAmount
        For Each drow As DataGridViewRow In dgMain.Rows
            Try
                totalInt = totalInt - xNullFunctions.decNull(drow.Cells.Item(1).Value, 0, True, Nothing)
            Catch
            End Try
        Next drow

        dgMain.Rows.Item(e.RowIndex).Cells(1).Value = totalInt

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim AmountTotal As Decimal

StartOver:
        For Each drow As DataGridViewRow In dgMain.Rows
            ' An empty formatted value means no cost center was picked in that row's combo.
            If drow.Cells.Item(0).EditedFormattedValue = "" Then
                MsgBox("Not all entries have a cost center specified, please make the appropriate adjustments.",
                        MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
        Next drow

        For Each drow As DataGridViewRow In dgMain.Rows
            Try
                AmountTotal = AmountTotal + xNullFunctions.decNull(drow.Cells.Item(1).Value, 0, True, Nothing)
            Catch ex As Exception
            End Try
        Next drow

        ' Exact decimal comparison, so a split of 60 and 39.99 against 100 is rejected.
        If AmountTotal <> mTotalAmount Then
            MsgBox("The total amount of interest applied to cost centers " & Functions.FormatCurrency(AmountTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & " is not equal to the total amount of interest " & _
                Functions.FormatCurrency(mTotalAmount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & ".",
                MsgBoxStyle.OkOnly, Nothing)
            Exit Sub
        End If

        Dim ARCCTotal As New ArrayList
        For Each drow As DataGridViewRow In dgMain.Rows
            ' The combo cell holds the CostCenterID set as its ValueMember.
            Dim CCID As Integer = CType(CType(drow.Cells(0), DataGridViewComboBoxCell).Value, Integer)
            Dim CCTtl As CCTotal = Nothing
            ' Rows sharing a cost center are merged; two rows for ID 5 with 30 and 20 give one
            ' CCTotal of 50.
            For Each CCT As CCTotal In ARCCTotal
                If CCT.CCID = CCID Then CCTtl = CCT : Exit For
            Next CCT
            If CCTtl Is Nothing Then
                CCTtl = New CCTotal
                CCTtl.CCID = CCID
                ARCCTotal.Add(CCTtl)
            End If

            Try
                CCTtl.Amount += xNullFunctions.decNull(drow.Cells.Item(1).Value, 0, True, Nothing)
            Catch ex As Exception
            End Try
        Next drow
        mARCCTotals = ARCCTotal

        ' Setting DialogResult closes the form when it is shown modally.
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

    End Sub

    Private Sub frmCCSplit_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
       ' Repaints the gradient background over the whole client area on each paint.
       ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub


End Class

''' <summary>
''' Pairs a cost center ID with an amount; the form takes a list of these to restore rows and
''' returns a new list after Save.
''' </summary>
<Serializable()>
Public Class CCTotal

    Private mCCID As Integer
    Private mAmount As Decimal
    Public Property CCID() As Integer
        Get
            CCID = mCCID
        End Get
        Set(ByVal Value As Integer)
            mCCID = Value
        End Set
    End Property
    Public Property Amount() As Decimal
        Get
            Amount = mAmount
        End Get
        Set(ByVal Value As Decimal)
            mAmount = Value
        End Set
    End Property


End Class
