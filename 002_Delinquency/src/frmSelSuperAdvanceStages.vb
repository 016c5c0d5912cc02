' Lets the user tick stages from the "Stages" table of the DataSet given to the constructor, and
' hands back the chosen StageIDs. The constructor fills the grid with one row per stage, keeping
' the StageID in the row's Tag and a tick box in column 0. Save gathers the Tags of ticked rows
' into SelectedStatus and closes with OK. SelectedStatus stays Nothing until Save is clicked, so
' callers should read it only after an OK result.
Imports ControlsLib
Imports AlmeVo.xNullFunctions
Imports SharedObjects

Public Class frmSelSuperAdvanceStages
    Private mDS As DataSet
    Private mARSelectedStatus As ArrayList
    Public Sub New(ByVal ds As DataSet)
        MyBase.New()
        InitializeComponent()

        Icon = Globals.Favicon
        mDS = ds
        LoadRows()

    End Sub
    Private Sub LoadRows()
        ' An empty filter selects every row, and the sort puts the highest DisplayOrder first.
        For Each rr As DataRow In mDS.Tables("Stages").Select("", "DisplayOrder DESC")
            Dim r As New DJDataGridViewRow()
            r.CreateCells(dgStages, LoadDGVR(rr))
            r.Tag = iNull(rr("StageID"), 0, True)
            Me.dgStages.Rows.Add(r)
        Next
    End Sub

    Private Function LoadDGVR(ByVal rr As DataRow) As Object()
        Dim aro As ArrayList = New ArrayList()
        ' The order of these elements must match the grid's column order; the leading False is the
        ' tick column that btnSave_Click reads by index 0.
        aro.Add(False)
        aro.Add(sNull(rr("ProcessName"), 0, True))
        aro.Add(sNull(rr("StageName"), 0, True))
        aro.Add(sNull(rr("StageCode"), 0, True))
        Return aro.ToArray(GetType(Object))
    End Function

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' A new list is made on each click, so saving twice does not keep IDs from the earlier
        ' pass.
        mARSelectedStatus = New ArrayList()
        For Each r As DJDataGridViewRow In dgStages.Rows
            If bNull(dgStages.GetCellValue(r, 0), 0, True) Then
                mARSelectedStatus.Add(r.Tag)
            End If
        Next
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Public ReadOnly Property SelectedStatus() As ArrayList
        Get
            Return mARSelectedStatus
        End Get
    End Property

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmSelSuperAdvanceStages_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Any change to this box, unchecking included, marks every row, and the handler then sets the
    ''' box back to checked.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        For Each drow As DJDataGridViewRow In dgStages.Rows
            drow.Cells(0).Value = True
        Next
        chkCheckAll.Checked = True
    End Sub

    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        For Each drow As DJDataGridViewRow In dgStages.Rows
            drow.Cells(0).Value = False
        Next
        chkUncheckAll.Checked = False
    End Sub

End Class
