' Manages a user control that lists recipient email addresses in a grid and lets the user add,
' edit and remove them through toolbar buttons or a context menu. Each toolbar button and its
' matching menu item call the same private worker, which reports failure by returning False with
' error text in its ByRef argument. The clicked handler then shows that text in a message box.
' Other code can add rows directly with AddExternal and read them back through EmailRows and
' GetCellValue. The edit and delete actions stay disabled until a row is selected.
Imports System.ComponentModel
Imports ControlsLib
Imports AlmeVo.Globals

Public Class ucEmail
    ''' <summary>
    ''' Exposes the grid's full row list, so callers can walk every address and read it with
    ''' GetCellValue, where column 0 holds the address.
    ''' </summary>
    Public ReadOnly Property EmailRows As List(Of DataGridViewRow)
        Get
            Return dgMain.AllRows
        End Get
    End Property
    ''' <summary>
    ''' A blank address adds nothing but still returns True, and oTag lets the caller attach its own
    ''' object to the row. On failure erMsg receives only ex.Message, unlike the private workers,
    ''' which pass back ex.ToString.
    ''' </summary>
    Public Function AddExternal(ByVal sEmail As String, ByVal oTag As Object, ByRef erMsg As String) As Boolean
        Try
            If sEmail <> "" Then
                Dim dgr As New DJDataGridViewRow()
                dgr.Tag = oTag
                dgr.CreateCells(dgMain, sEmail)
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Forwards to the grid; the add, edit and delete workers also call it after each change.
    ''' </summary>
    Public Sub SetProperties()
        dgMain.SetProperties()
    End Sub
    ''' <summary>
    ''' A cancelled InputBox returns an empty string, so no row is built, but the grid is still
    ''' refreshed and the result is True.
    ''' </summary>
    Private Function AddEmail(ByRef erMsg As String) As Boolean
        Try
            Dim sEmail As String
            sEmail = InputBox("Enter recipient email address.", "Email")

            If sEmail <> "" Then
                Dim dgr As New DJDataGridViewRow
                dgr.CreateCells(dgMain, sEmail)
            End If

            dgMain.SetProperties()

        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Offers the current column 0 value of the first selected row as the default. Clearing the box
    ''' leaves the old value in place.
    ''' </summary>
    Private Function EditEmail(ByRef erMsg As String) As Boolean
        Try
            If dgMain.SelectedRows(0) IsNot Nothing Then
                Dim sOld As String = dgMain.GetCellValue(dgMain.SelectedRows(0), 0)
                Dim sEmail As String = InputBox("Update recipient email address.", "Email", sOld)

                If sEmail <> "" Then
                    dgMain.SetCellValue(dgMain.SelectedRows(0), 0, sEmail)
                End If

                dgMain.SetProperties()
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' The grid is refreshed whether or not the user confirms the removal.
    ''' </summary>
    Private Function DeleteEmail(ByRef erMsg As String) As Boolean
        Try
            If dgMain.SelectedRows(0) IsNot Nothing Then
                If MessageBox.Show("Are you sure you wish to remove this email address from your process?", gBrandName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    dgMain.RemoveRow(dgMain.SelectedRows(0))
                End If
                dgMain.SetProperties()
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Reads one cell through the grid, for callers that hold rows from EmailRows.
    ''' </summary>
    Public Function GetCellValue(ByVal dgr As DataGridViewRow, ByVal iColumnIndex As Integer) As Object
        Return dgMain.GetCellValue(dgr, iColumnIndex)
    End Function
    ''' <summary>
    ''' Edit and delete start disabled on both the toolbar and the menu, because no row is selected
    ''' yet.
    ''' </summary>
    Private Sub ucEmail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tsbEditEmail.Enabled = False
        tsbDeleteEmail.Enabled = False
        cmMainEditEmail.Enabled = False
        cmMainDeleteEmail.Enabled = False
    End Sub
    ''' <summary>
    ''' Each click handler starts its error text empty and shows a message box, titled with
    ''' gBrandName, only when the worker returns False.
    ''' </summary>
    Private Sub tsbAddEmail_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbAddEmail.ItemClick
        Dim sError As String = ""
        If AddEmail(sError) = False Then MessageBox.Show(sError, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
    Private Sub tsbEditEmail_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEditEmail.ItemClick
        Dim sError As String = ""
        If EditEmail(sError) = False Then MessageBox.Show(sError, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
    Private Sub tsbDeleteEmail_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDeleteEmail.ItemClick
        Dim sError As String = ""
        If DeleteEmail(sError) = False Then MessageBox.Show(sError, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
    Private Sub cmMainAddEmail_Click(sender As Object, e As EventArgs) Handles cmMainAddEmail.Click
        Dim sError As String = ""
        If AddEmail(sError) = False Then MessageBox.Show(sError, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
    Private Sub cmMainEditEmail_Click(sender As Object, e As EventArgs) Handles cmMainEditEmail.Click
        Dim sError As String = ""
        If EditEmail(sError) = False Then MessageBox.Show(sError, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
    Private Sub cmMainDeleteEmail_Click(sender As Object, e As EventArgs) Handles cmMainDeleteEmail.Click
        Dim sError As String = ""
        If DeleteEmail(sError) = False Then MessageBox.Show(sError, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
    ''' <summary>
    ''' The toolbar buttons follow the selection as it changes, so they are usable whenever at least
    ''' one row is selected.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged
        tsbEditEmail.Enabled = (dgMain.SelectedRows.Count > 0)
        tsbDeleteEmail.Enabled = (dgMain.SelectedRows.Count > 0)
    End Sub
    ''' <summary>
    ''' The menu items are re-checked each time the menu opens rather than on selection change, so
    ''' they match the selection at that moment.
    ''' </summary>
    Private Sub cmMain_Opening(sender As Object, e As CancelEventArgs) Handles cmMain.Opening
        cmMainEditEmail.Enabled = (dgMain.SelectedRows.Count > 0)
        cmMainDeleteEmail.Enabled = (dgMain.SelectedRows.Count > 0)
    End Sub
End Class
