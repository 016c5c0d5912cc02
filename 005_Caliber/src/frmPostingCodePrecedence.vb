' Shows a dialog where the user sets a numeric application precedence for each posting code. The
' constructor takes the caller's list of ComboObj, whose Tag holds the precedence. LoadGrid
' numbers the codes if none has a positive Tag, sorts them ascending with PCSorter and builds rows
' holding the text and the precedence. Save checks that every row has a positive number before
' closing with OK, and the caller then reads PostingCodeReturn, which rebuilds the list from the
' grid.
Imports System.Windows.Forms
Imports ControlsLib
Imports AlmeVo
Imports SharedObjects
Imports ThemeTools
Imports ToolTips

Public Class frmPostingCodePrecedence
    Private mARPCS As List(Of ComboObj)

    Public Sub New(arPCs As List(Of ComboObj))

        InitializeComponent()
        Icon = Favicon
        ' Assigning keeps a reference, so the renumbering and sorting in LoadGrid also change the
        ' caller's list.
        mARPCS = arPCs
        LoadGrid()

        dgPostingCodes.AllowUserToEditRows = True
        dgPostingCodes.AllowGridPopupMenu = False
        dgPostingCodes.DisableSorting()
    End Sub

    Private Sub LoadGrid()
        Dim Applied As Boolean = False
        For Each pc As ComboObj In mARPCS
            ' One positive Tag is enough to keep the existing precedences instead of renumbering
            ' them.
            If xNullFunctions.iNull(pc.Tag, 0, True) > 0 Then
                Applied = True
                Exit For
            End If
        Next

        If Applied Then
            mARPCS.Sort(New PCSorter)
        Else
            ' Numbers codes in their current list order, so three codes without Tags get 1, 2 and
            ' 3, and the sort that follows leaves their order unchanged.
            Dim i As Integer = 1
            For Each pc As ComboObj In mARPCS
                pc.Tag = i
                i += 1
            Next
            mARPCS.Sort(New PCSorter)
        End If
        For Each pc As ComboObj In mARPCS
            Dim Row As New DJDataGridViewRow
            Row.CreateCells(dgPostingCodes, LoadParams(pc))
            Row.Tag = pc.ID
        Next
        dgPostingCodes.SetProperties()
    End Sub

    ''' <summary>
    ''' Orders codes by ascending integer Tag and returns 0 for equal Tags. List.Sort is not stable,
    ''' so codes with equal precedence can come out in any order.
    ''' </summary>
    Private Class PCSorter
        Implements IComparer(Of ComboObj)

        Public Function Compare(x As ComboObj, y As ComboObj) As Integer Implements IComparer(Of ComboObj).Compare
            If xNullFunctions.iNull(x.Tag, 0, True) > xNullFunctions.iNull(y.Tag, 0, True) Then
                Return 1
            ElseIf xNullFunctions.iNull(x.Tag, 0, True) < xNullFunctions.iNull(y.Tag, 0, True) Then
                Return -1
            Else
                Return 0
            End If
        End Function
    End Class

    ''' <summary>
    ''' Column 0 holds the code text and column 1 its precedence, which are the indexes
    ''' PostingCodeReturn and btnSAve_Click read.
    ''' </summary>
    Private Function LoadParams(cbo As ComboObj) As Object()
        Dim aryRet As New ArrayList
        aryRet.Add(cbo.Text)
        aryRet.Add(cbo.Tag)

        Return aryRet.ToArray(GetType(Object))
    End Function

    ''' <summary>
    ''' Every read replaces mARPCS with a new list built from the grid rows. The ID comes from the
    ''' row Tag and the precedence from column 1.
    ''' </summary>
    Public ReadOnly Property PostingCodeReturn() As List(Of ComboObj)
        Get
            mARPCS = New List(Of ComboObj)
            For Each row As DataGridViewRow In dgPostingCodes.AllRows
                Dim pc As New ComboObj(row.Tag, CStr(dgPostingCodes.GetCellValue(row, 0)), dgPostingCodes.GetCellValue(row, 1))
                mARPCS.Add(pc)
            Next
            Return mARPCS
        End Get
    End Property

    Private Sub btnSAve_Click(sender As Object, e As EventArgs) Handles btnSAve.Click
        For Each row As DataGridViewRow In dgPostingCodes.AllRows
            ' The numeric test comes first so that text gets its own message. A value of "0"
            ' passes this test but fails the positive test below.
            If Not IsNumeric(dgPostingCodes.GetCellValue(row, 1)) Then
                MsgBox("All posting codes require a numeric application precedence value.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, gBrandName)
                Exit Sub
            End If
            If xNullFunctions.iNull(dgPostingCodes.GetCellValue(row, 1), 0, True) <= 0 Then
                MsgBox("All posting codes require a positive numeric application precedence value.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, gBrandName)
                Exit Sub
            End If
        Next


        ' Reached only when every row passes both checks.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmPostingCodePrecedence_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Call PaintGradient(ClientRectangle, e)
    End Sub

    Private Sub pbPostingCodeHelp_Click(sender As Object, e As EventArgs) Handles pbPostingCodeHelp.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub
End Class
