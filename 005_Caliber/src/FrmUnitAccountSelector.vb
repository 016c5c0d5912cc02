' Shows a dialog listing one client's unit accounts, fetched by a stored procedure into a grid,
' and lets the user pick one. The client ID is stored before the load runs in the constructor. The
' caller reads the choice through the two read-only properties once the dialog closes with OK. The
' grid's column positions are relied on: column 0 holds the ID, column 1 the number, and column 5
' the flag that sets the row colour.
Imports AlmeVo

Public Class FrmUnitAccountSelector
    ''' <summary>
    ''' Client whose accounts are loaded; it must be set before LoadUnitAccounts runs, or the query
    ''' uses 0.
    ''' </summary>
    Private mClientID As Integer = 0

    Public Sub New(ByVal iClientID As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mClientID = iClientID
        ' The grid is filled here, before the form is shown, so a load error appears as a message
        ' box during construction.
        LoadUnitAccounts()
    End Sub

    Private Sub LoadUnitAccounts()
        Try
            Dim ds As New DataSet
            Dim sparams() As System.Data.OleDb.OleDbParameter
            sparams = New ArrayList() From {
                    BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0)
                }.ToArray(GetType(OleDb.OleDbParameter))
            Dim sError As String = ""
            ' On failure the message shows sError and the grid stays unbound and empty.
            If Not Globals.DT.ExecuteSPFill("[LoadAllUnitAccountsWithContactsShort]", sparams, "UA", ds, sError) Then
                MsgBox(sError, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            Else
                Me.dgUnitAccounts.Columns.Clear()
                Me.dgUnitAccounts.DataSource = ds.Tables("UA")
                Me.dgUnitAccounts.CellBorderStyle = DataGridViewCellBorderStyle.None
                For Each col In Me.dgUnitAccounts.Columns
                    Dim dc As DataGridViewColumn = CType(col, DataGridViewColumn)
                    dc.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    ' Names are compared trimmed and in lower case, so "UnitAccountID" matches
                    ' too.
                    If dc.Name.Trim.ToLower = "unitaccountid" Then
                        dc.Visible = False
                    ElseIf dc.Name.Trim.ToLower = "fill" Then
                        dc.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                        dc.HeaderText = ""
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Public ReadOnly Property SelectedUnitAccountID As Integer
        Get
            Try
                If Me.dgUnitAccounts.SelectedRows.Count > 0 Then
                    ' Reads cell 0 of the first selected row by position, so the result set's
                    ' column order matters; no selection or any exception yields 0.
                    Return xNullFunctions.iNull(Me.dgUnitAccounts.SelectedRows(0).Cells(0).Value, , True)
                End If
            Catch ex As Exception
                Return 0
            End Try
            Return 0
        End Get
    End Property

    Public ReadOnly Property SelectedUnitAccountNumber As String
        Get
            Try
                If Me.dgUnitAccounts.SelectedRows.Count > 0 Then
                    ' Reads cell 1 by position; no selection or any exception yields an empty
                    ' string.
                    Return xNullFunctions.sNull(Me.dgUnitAccounts.SelectedRows(0).Cells(1).Value, , True)
                End If
            Catch ex As Exception
                Return ""
            End Try
            Return ""
        End Get
    End Property

    Private Sub FrmUnitAccountSelector_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        ' Because OK is only set when a row is selected, the caller's properties have a row to
        ' read.
        If Me.dgUnitAccounts.SelectedRows.Count = 0 Then
            MsgBox("You have not selected a unit account.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub dgUnitAccounts_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgUnitAccounts.CellFormatting
        ' Header cells have row index -1 and are skipped.
        If e.RowIndex > -1 Then
            ' Column 5 is read by position; rows whose value bNull does not treat as true are
            ' drawn in red.
            If xNullFunctions.bNull(Me.dgUnitAccounts.Rows(e.RowIndex).Cells(5).Value, , True) Then
                Me.dgUnitAccounts.Rows(e.RowIndex).DefaultCellStyle.ForeColor = SystemColors.WindowText
            Else
                Me.dgUnitAccounts.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.Red
            End If
        End If
    End Sub

End Class
