' Shows the rows of a DataSet's "Dels" table in a grid and lets the user pick one. The constructor
' fills the grid and stores each row's DelinquencyID in its Tag. The caller then reads
' DelinquencyID once Select has set the OK result.
Imports AlmeVo.xNullFunctions

Public Class frmSelDelinquencyFromList

    Public Sub New(ByVal ds As DataSet)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        For Each dr As DataRow In ds.Tables("Dels").Rows
            Dim r As New DataGridViewRow()
            ' Cell values come from CreateDGR in grid column order: process name, stage name,
            ' stage code, then date.
            r.CreateCells(dgDelinquencies, CreateDGR(dr))
            ' The ID is kept in the Tag, hidden from view, and the DelinquencyID property reads it
            ' back.
            r.Tag = iNull(dr("DelinquencyID"))
            dgDelinquencies.Rows.Add(r)
        Next
    End Sub

    Private Function CreateDGR(dr As DataRow) As Object()
        Dim ar As New ArrayList
        ar.Add(sNull(dr("ProcessName")))
        ar.Add(sNull(dr("StageName")))
        ar.Add(sNull(dr("StageCode")))
        ' If CDate cannot convert the value, the cell is left blank instead of stopping the whole
        ' load.
        Try
            ar.Add(CDate(dNull(dr("DelinquencyDate"))).ToShortDateString)
        Catch ex As Exception
            ar.Add("")
        End Try
        Return ar.ToArray(GetType(System.Object))

    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        If Me.dgDelinquencies.SelectedRows.Count > 0 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            MsgBox("You must make a selection prior to proceeding.")
            ' DialogResult stays unset here, so a form shown modally stays open for another try.
            Exit Sub
        End If
    End Sub

    Public ReadOnly Property DelinquencyID() As Integer
        Get
            ' Read this only while a row is selected, because it indexes SelectedRows(0).
            Return iNull(Me.dgDelinquencies.SelectedRows(0).Tag)
        End Get
    End Property

    Private Sub frmSelDelinquencyFromList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub frmSelDelinquencyFromList_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e, ThemeTools.Functions.GradientTypes.VERTICAL)
    End Sub
End Class
