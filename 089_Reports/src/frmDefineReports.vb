' Lists the user's saved report definitions in a grid and lets the user add, edit, copy or delete
' them. LoadDefinitions runs three stored procedures into the form-level DataSet. It wraps each
' definition row in a UserReportDefinition that is kept in its grid row's Tag, and every later
' action reads the selected row's Tag. Add, edit and copy rebuild the whole list from the database
' after they finish, while delete only removes the grid row.
Imports CaliberExtensions
Public Class frmDefineReports

    ''' <summary>
    ''' Holds the CRD, CRDC and CRCS tables; it is replaced with a fresh DataSet on each load, so
    ''' each load starts from new tables instead of reusing the previous ones.
    ''' </summary>
    Private mDS As New DataSet

    Public Sub New()
        Me.InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the database. A failed fill shows its message but does not stop the
    ''' later fills, and any exception is shown in a message box, with the cursor reset on both
    ''' paths.
    ''' </summary>
    Private Sub LoadDefinitions()
        Try
            Me.Cursor = Cursors.WaitCursor
            mDS = New DataSet
            Dim errMsg As String = ""
            Me.dgReports.ClearDG()
            Dim strSQL As String = ""
            strSQL = "EXEC [LoadUserReportDefinitions]"
            If Not Globals.DT.SelectFill(strSQL, "CRD", mDS, errMsg) Then
                MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If
            strSQL = "EXEC [LoadUserReportDefinitionColumns]"
            If Not Globals.DT.SelectFill(strSQL, "CRDC", mDS, errMsg) Then
                MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If
            strSQL = "EXEC [LoadUserReportDefinitionColumnSettings]"
            If Not Globals.DT.SelectFill(strSQL, "CRCS", mDS, errMsg) Then
                MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If
            'Now add the Definitions to The DG
            For Each myRow As DataRow In mDS.Tables("CRD").Rows
                Dim dgr As New ControlsLib.DJDataGridViewRow
                ' Each definition receives its own CRD row plus the whole DataSet, so the column
                ' and setting tables must be filled before this loop runs.
                Dim urd As New UserReportDefinition(myRow, mDS)
                dgr.Tag = urd
                ' The cell values come from the definition, while the Tag keeps the object itself
                ' for the edit, copy and delete handlers.
                dgr.CreateCells(Me.dgReports, urd.LoadDGRParams)
                Me.dgReports.Rows.Add(dgr)
            Next

            Me.dgReports.SetProperties()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns False with a reason in erMsg on cancel, an invalid name, a failed save or an
    ''' exception. It returns True after a successful copy, and also when no row is selected, in
    ''' which case it does nothing.
    ''' </summary>
    Private Function CopyURD(ByRef erMsg As String) As Boolean
        Try
            If Me.dgReports.SelectedRows.Count > 0 Then
                Dim urd As UserReportDefinition = Me.dgReports.SelectedRows(0).Tag
                ' The property list is loaded when it is Nothing or empty, so the definition is
                ' complete before it is renamed and saved as a copy.
                If urd.PropertyList Is Nothing Then
                    urd.LoadProperties()
                ElseIf urd.PropertyList.Count = 0 Then
                    urd.LoadProperties()
                End If
                'Prompt for new definition name
                Dim frm As New SharedObjects.frmNameInput("Name:", "New Definition Name", urd.ReportName)
                If frm.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    ' A Cancel result without the Cancelled flag means the dialog refused the
                    ' name, so the message asks for a unique one.
                    If frm.Cancelled = True Then
                        erMsg = "User Cancelled"
                    Else
                        erMsg = "You must choose a unique name."
                    End If
                    Return False
                Else
                    ' An empty name or a single space is rejected; the dialog starts with the
                    ' original name as its default text.
                    If frm.OutputText <> "" And frm.OutputText <> " " Then
                        urd.ReportName = frm.OutputText
                    Else
                        erMsg = "You must use a valid name."
                        Return False
                    End If
                End If
                ' The copy reuses the selected row's object with its ID cleared, and the list is
                ' rebuilt from the database right after, whether or not the save succeeds, so no
                ' grid row keeps the renamed object.
                urd.ID = 0
                Try
                    If Not urd.Save(erMsg) Then
                        Return False
                    End If
                Finally
                    Me.LoadDefinitions()
                End Try
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

#Region " Form Events "

    Private Sub frmDefineReports_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.LoadDefinitions()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub llAdd_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llAdd.LinkClicked
        Dim frm As New frmReportDefinition
        ' The list is reloaded only when the definition dialog returns OK, so a cancelled dialog
        ' leaves the grid unchanged.
        If frm.ShowDialog = DialogResult.OK Then
            Me.LoadDefinitions()
        End If
    End Sub

    Private Sub llEdit_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llEdit.LinkClicked
        If Me.dgReports.SelectedRows.Count > 0 Then
            Dim urd As UserReportDefinition = Me.dgReports.SelectedRows(0).Tag
            Dim frm As New frmReportDefinition(urd)
            If frm.ShowDialog = DialogResult.OK Then
                Me.LoadDefinitions()
            End If
        Else
            MsgBox("Please select an item to edit.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End If
    End Sub

    Private Sub llDelete_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llDelete.LinkClicked
        If Me.dgReports.SelectedRows.Count > 0 Then
            If MsgBox("Are you sure you wish to delete this item?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.Yes Then
                Dim urd As UserReportDefinition = Me.dgReports.SelectedRows(0).Tag
                ' Deletion is a save with the flag set; if that save fails the flag is put back,
                ' so the object kept in the grid is not left marked deleted.
                urd.IsDeleted = True
                Dim erMsg As String = ""
                If Not urd.Save(erMsg) Then
                    urd.IsDeleted = False
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Else
                    ' On success only this row is removed, without reloading from the database.
                    Me.dgReports.RemoveRow(Me.dgReports.SelectedRows(0))
                End If
            End If
            Return
        Else
            MsgBox("Please select an item to delete.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End If
    End Sub

    Private Sub llCopyURD_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llCopyURD.LinkClicked
        Dim erMsg As String = ""
        If Not CopyURD(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If
    End Sub

    Private Sub dgReports_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgReports.CellDoubleClick
        ' Double-clicking a cell reuses the Edit link handler, including its prompt when no row is
        ' selected.
        llEdit_LinkClicked(sender, New DevExpress.Utils.HyperlinkClickEventArgs())
    End Sub

    Private Sub frmDefineReports_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' The form background gradient is painted over the client area on each Paint event.
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

#End Region

End Class
