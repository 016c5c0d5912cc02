' Shows a dialog listing the documents in the first table of the given DataSet, newest first, as
' one creation date-time cell per row with the document ID kept in the row's Tag. Finish closes
' with OK only when a row is selected, after which the caller reads SelectedDocID; Cancel closes
' with Cancel.
Imports ThemeTools
Imports SharedObjects

Public Class frmSelectDocument

#Region " Properties "
    Public ReadOnly Property SelectedDocID() As Integer
        Get
            If (dgLetters.SelectedRows.Count > 0) Then
                ' With no selected row the Get falls through and returns 0, Integer's default
                ' value.
                Return dgLetters.SelectedRows(0).Tag
            End If
        End Get
    End Property
#End Region

    Public Sub New(ByVal dsDocs As DataSet)
        InitializeComponent()

        Me.Icon = Globals.Favicon

        ' An empty filter keeps every row, and the sort puts the latest DateCreated first.
        For Each row As DataRow In dsDocs.Tables(0).Select("", "DateCreated DESC")

            Dim DocumentDate As Date = AlmeVo.xNullFunctions.dNull(row("DateCreated"), 0, True)
            Dim NewRow As DataGridViewRow = New DataGridViewRow

            Dim arrCells = New ArrayList
            arrCells.Add(DocumentDate.ToShortDateString & " " & DocumentDate.ToShortTimeString)
            NewRow.CreateCells(dgLetters, arrCells.ToArray(GetType(Object)))
            ' The ID lives only in Tag, so SelectedDocID can return it without a visible column.
            NewRow.Tag = AlmeVo.xNullFunctions.iNull(row("PDocID"), 0, True)
            dgLetters.Rows.Add(NewRow)

        Next

    End Sub

    Private Sub btnFinish_Click(sender As Object, e As EventArgs) Handles btnFinish.Click

        If (dgLetters.SelectedRows.Count = 0) Then
            MsgBox("You haven't selected a document to view.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' Setting DialogResult closes a modally shown form.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmSelectDocument_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
