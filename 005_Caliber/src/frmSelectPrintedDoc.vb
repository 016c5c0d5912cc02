' Shows a picker dialog listing printed documents from a DataTable, one grid row per record with
' its creation date and time and display name, and the record's PDocID kept hidden in the row's
' Tag. The caller shows the form, and when it closes with OK, reads PDocID, which returns the Tag
' of the selected row. Select and double-click both return OK only when exactly one row is
' selected. The delinquency flag passed to the constructor picks which gradient the Paint handler
' draws.
Imports AlmeVo.xNullFunctions
Imports AlmeVo
Imports System.Data.SqlClient
Imports SharedObjects
Imports ThemeTools
Public Class frmSelectPrintedDoc
    Dim mbDelinquency As Boolean = False

    Public Sub New(ByVal dt As DataTable, ByVal bDelinquency As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        btnSelect.Enabled = True

        dgMain.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

        'Fill Grid
        For Each dr As DataRow In dt.Rows
            ' Both halves read DateCreated through the same dNull call and format it in the
            ' current culture, such as "3/4/2024 at 2:05 PM".
            Dim newDate As String = CDate(dNull(dr("DateCreated"), 0, True)).ToShortDateString & " at " & CDate(dNull(dr("DateCreated"), 0, True)).ToShortTimeString
            Dim dvrow As DataGridViewRow = New DataGridViewRow()
            dvrow.CreateCells(dgMain, New ArrayList From {newDate, sNull(dr("DisplayName"), 0, True)}.ToArray)
            ' The grid never shows this id.
            dvrow.Tag = iNull(dr("PDocID"), 0, True)
            dgMain.Rows.Add(dvrow)
        Next

        mbDelinquency = bDelinquency
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click

        ' Requiring exactly one row means SelectedRows(0) exists whenever OK is returned.
        If dgMain.SelectedRows.Count = 1 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox("You haven't select a letter to view.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub


    Public ReadOnly Property PDocID() As Integer
        Get
            ' If no row is selected, SelectedRows(0) throws, so read this only after an OK result.
            Return CInt(dgMain.SelectedRows(0).Tag)
        End Get
    End Property
    Private Sub frmSelectPrintedDoc_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If mbDelinquency = True Then
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.DarkRight)
        Else
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        End If
    End Sub

    Private Sub dgMain_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellContentClick

    End Sub

    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        ' Sends double-clicks through the same one-row check as the Select button.
        btnSelect.PerformClick()
    End Sub
End Class
