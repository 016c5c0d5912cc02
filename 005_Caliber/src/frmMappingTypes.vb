' Lets a user choose one map provider per client in a grid and save those choices. On load, a
' stored procedure fills the grid with one row per client, with the client ID kept in each row's
' Tag. The click handler keeps the Google and Caliber checkboxes in step. Save turns every row
' into one EXEC statement and sends them together; the dialog closes with OK only if that batch
' succeeds.
Imports AlmeVo

Public Class frmMappingTypes
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub frmMappingTypes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnSave.Enabled = True
        Try
            Dim ds As New DataSet
            Dim Reason As String = ""
            ' Results land in a table named "MT", which the loop below reads by that name; on
            ' failure the reason is shown and the grid stays empty.
            If Not DT.ExecuteSPFill("[LoadMVCMappingTypes]", "MT", ds, Reason) Then
                MsgBox(Reason, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Return
            End If

            Dim row As DataGridViewRow
            For Each dr As DataRow In ds.Tables("MT").Rows
                row = New DataGridViewRow
                ' CreateCells fills cells in grid column order, so the array must be client name,
                ' then the Caliber box, then the Google box.
                row.CreateCells(Me.dgMain, Me.LoadDGVRArray(dr))
                ' A null ClientID becomes 0; the save handler reads this Tag back with CInt as the
                ' client to update.
                row.Tag = xNullFunctions.iNull(dr("ClientID"), 0, True)
                dgMain.Rows.Add(row)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Function LoadDGVRArray(ByVal dr As DataRow) As Object()
        Try
            Dim o As New ArrayList
            o.Add(xNullFunctions.sNull(dr("ClientName"), 0, True))
            ' MapType 0 loads as Google Maps checked, the Caliber Maps type loads as Caliber Maps
            ' checked, and any other value loads with neither box checked.
            If xNullFunctions.iNull(dr("MapType"), 0, True) = 0 Then
                o.Add(False) 'Original
                o.Add(True) 'Google
            ElseIf xNullFunctions.iNull(dr("MapType"), 0, True) = CInt(Enums.MVCMappingTypes.CaliberMaps) Then
                o.Add(True) 'Original
                o.Add(False) 'Google
            Else
                o.Add(False) 'Original
                o.Add(False) 'Google
            End If
            Return o.ToArray(GetType(Object))
        Catch ex As Exception

        End Try
        Return New Object
    End Function

    Private Sub dgMain_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellContentClick
        If e.RowIndex >= 0 Then
            Dim row As DataGridViewRow = dgMain.Rows(e.RowIndex)

            ' The click handler flips the clicked box itself, then sets the other box to the
            ' opposite value. A clicked row therefore always has exactly one of the two boxes checked.
            If e.ColumnIndex = colGMaps.Index Or e.ColumnIndex = colOriginalMaps.Index Then
                If row.Cells(e.ColumnIndex).Value = True Then
                    row.Cells(e.ColumnIndex).Value = False
                Else
                    row.Cells(e.ColumnIndex).Value = True
                End If

                If e.ColumnIndex = colGMaps.Index Then
                    If row.Cells(e.ColumnIndex).Value = True Then
                        row.Cells(colOriginalMaps.Index).Value = False
                    Else
                        row.Cells(colOriginalMaps.Index).Value = True
                    End If
                End If

                If e.ColumnIndex = colOriginalMaps.Index Then
                    If row.Cells(e.ColumnIndex).Value = True Then
                        row.Cells(colGMaps.Index).Value = False
                    Else
                        row.Cells(colGMaps.Index).Value = True
                    End If
                End If

                ' Commits the pending edit so the values set above are the grid's current values
                ' before another click or the save reads them.
                row.DataGridView.EndEdit()
            End If
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sql As New ArrayList
        For Each row As DataGridViewRow In Me.dgMain.Rows
            Dim clientid As Integer = CInt(row.Tag)
            Dim mt As Enums.MVCMappingTypes
            If row.Cells(colGMaps.Index).Value = True Then
                mt = Enums.MVCMappingTypes.GoogleMaps
            ElseIf row.Cells(colOriginalMaps.Index).Value = True Then
                mt = Enums.MVCMappingTypes.CaliberMaps
            Else
                ' Rows with neither box checked are saved as FTP; this covers rows that loaded
                ' with an unrecognised MapType and were never clicked.
                mt = Enums.MVCMappingTypes.FTP
            End If
            ' One statement per row, in the order client ID, map type as an integer, then the
            ' current user's RefID; null fallbacks are 1, 1 and 0.
            sql.Add("EXEC [SaveMVCMappingType] " & xNullFunctions.iNull(clientid, 1, True) & _
                    ", " & xNullFunctions.iNull(mt, 1, True) & _
                    ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 0, True))
        Next

        Dim Reason As String = ""
        ' If the batch fails, the reason is shown and DialogResult is not set, so the dialog stays
        ' open with the user's edits intact.
        If Not DT.ExecuteMultiple(sql, Reason) Then
            MsgBox(Reason, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return
        End If

        ' Setting DialogResult closes a modal form and returns OK to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
