''' <summary>
''' Lists interest run processes returned by the LoadRunInterestProcesses procedure in a grid, and
''' lets the user add, edit or delete them from a toolbar. Add and Edit open
''' frmEditInterestRunProcess as a modal dialog. On OK, they build an EXEC statement from the
''' dialog's values and the current user's RefID, then run it. Delete runs its own procedure after a
''' confirmation. Every change ends with LoadData, which rebuilds the grid from the database rather
''' than patching it. Edit and Delete work on the focused row, and double-clicking a row goes
''' through the Edit button's handler.
''' </summary>
Public Class frmConfigureRunInterestProcesses

    Private Sub frmConfigureRunInterestProcesses_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = SharedObjects.Globals.Favicon

        LoadData()

    End Sub
    ''' <summary>
    ''' Clears the grid's source first, so a failed SelectFill leaves the grid empty instead of
    ''' showing old rows.
    ''' </summary>
    Private Sub LoadData()

        Dim Ds As New DataSet
        Dim ExSQL As String = ""
        Dim SQL As String = ""
        Dim DC As DataColumn

        gcMain.DataSource = Nothing

        SQL = "EXEC LoadRunInterestProcesses"

        If Globals.DT.SelectFill(SQL, "IP", Ds, ExSQL) Then

            ' The spaced name keeps this text column apart from the raw LastRun field, which stays
            ' in the table and is hidden later by Case Else.
            DC = New DataColumn("Last Run", GetType(System.String))
            Ds.Tables("IP").Columns.Add(DC)

            Ds.AcceptChanges()

            For Each DR As DataRow In Ds.Tables("IP").Rows

                ' A null date shows as "[never]", and any other value shows as a short date
                ' string.
                If IsDBNull(DR("LastRun")) Then

                    DR("Last Run") = "[never]"

                Else

                    DR("Last Run") = CDate(AlmeVo.xNullFunctions.dNull(DR("LastRun"), 0, True)).ToShortDateString

                End If

                ' Accepting each filled row keeps the display column from leaving pending changes
                ' in the table.
                DR.AcceptChanges()

            Next

            Ds.AcceptChanges()

            gcMain.DataSource = Ds.Tables("IP")

            ' Only ProcessName and "Last Run" stay visible. Process Name takes the grid width
            ' minus LastRunColumnWidth minus 1, so a grid 500 wide gives 379.
            For Each C As DevExpress.XtraGrid.Columns.GridColumn In gvMain.Columns

                Select Case C.FieldName

                    Case "ProcessName"

                        C.Caption = "Process Name"
                        C.Width = gcMain.Width - LastRunColumnWidth - 1

                    Case "Last Run" : C.Width = 120

                    Case Else : C.Visible = False

                End Select


            Next

        End If

    End Sub
    Private Sub gvMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvMain.DoubleClick

        tsbEdit.PerformClick()

    End Sub
    Private Sub gvMain_FocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged

        ' A negative handle means no data row has focus, so both buttons are turned off together.
        tsbEdit.Enabled = gvMain.FocusedRowHandle >= 0
        tsbDelete.Enabled = gvMain.FocusedRowHandle >= 0

    End Sub
    Private Sub tsbNew_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNew.ItemClick

        Dim SQL As String
        Dim ExSQL As String
        ' Passing Nothing opens the dialog for a new record. The EXEC below sends 0 as the ID and
        ' NULL as the last run, where Edit sends the row's RunProcessID and date.
        Dim frmInterest As New frmEditInterestRunProcess(Nothing)
        Dim frmResult As DialogResult

        SQL = ""

        frmResult = frmInterest.ShowDialog

        If frmResult = Windows.Forms.DialogResult.OK Then

            ExSQL = ""

            SQL = "EXEC SaveInterestRunProcess 0, " & _
                   AlmeVo.xNullFunctions.sNull(frmInterest.ProcessName, 1, True) & ", " & _
                   AlmeVo.xNullFunctions.sNull(frmInterest.Description, 1, True) & ", " & _
                   "NULL, " & _
                   AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)

            Caliber.Globals.DT.ExecuteSQL(SQL, ExSQL, Nothing)

            LoadData()

        End If

        ' The dialog is disposed whether it returned OK or not.
        frmInterest.Dispose()

    End Sub
    Private Sub tsbEdit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEdit.ItemClick

        Dim SQL As String
        Dim ExSQL As String

        If gvMain.FocusedRowHandle >= 0 Then

            ' The underlying DataRow is handed to the dialog, and its RunProcessID is read again
            ' after OK.
            Dim DR As DataRow = DirectCast(gvMain.GetRow(gvMain.FocusedRowHandle), DataRowView).Row
            Dim frmInterest As New frmEditInterestRunProcess(DR)
            Dim frmResult As DialogResult
            Dim RunProcessID As Integer
            Dim LastRun As String

            SQL = ""

            frmResult = frmInterest.ShowDialog

            If frmResult = Windows.Forms.DialogResult.OK Then

                RunProcessID = CInt(AlmeVo.xNullFunctions.iNull(DR.Item("RunProcessID"), 0, True))

                LastRun = frmInterest.LastRun
                ExSQL = ""

                ' An empty or non-date LastRun from the dialog becomes the bare SQL word NULL.
                ' Otherwise the text of the dNull result is inserted into the statement.
                If Not IsDate(LastRun) Or LastRun = "" Then
                    LastRun = "NULL"
                Else
                    LastRun = CStr(AlmeVo.xNullFunctions.dNull(LastRun, 1, True))
                End If

                SQL = "EXEC SaveInterestRunProcess " & AlmeVo.xNullFunctions.iNull(RunProcessID, 1, True) & ", " & _
                       AlmeVo.xNullFunctions.sNull(frmInterest.ProcessName, 1, True) & ", " & _
                       AlmeVo.xNullFunctions.sNull(frmInterest.Description, 1, True) & ", " & _
                       (LastRun) & ", " & _
                       AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)

                Caliber.Globals.DT.ExecuteSQL(SQL, ExSQL, Nothing)

                LoadData()

            End If

            frmInterest.Dispose()

        End If

    End Sub
    Private Sub tsbDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick

        Dim SQL As String
        Dim ExSQL As String
        Dim DR As DataRow


        If gvMain.FocusedRowHandle >= 0 Then

            If MsgBox("Are you sure you want to delete this Interest Run Process?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then

                ExSQL = ""
                ' The row is read only after the user confirms, and its RunProcessID is the only
                ' row value sent.
                DR = DirectCast(gvMain.GetRow(gvMain.FocusedRowHandle), DataRowView).Row
                SQL = ""

                SQL = "EXEC DeleteInterestRunProcess " & _
                       AlmeVo.xNullFunctions.iNull(DR.Item("RunProcessID"), 1, True) & ", " & _
                       AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)


                Caliber.Globals.DT.ExecuteSQL(SQL, ExSQL, Nothing)

                LoadData()

            End If


        End If


    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        ' Closing through this button always reports Cancel to whoever opened the form.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
    ''' <summary>
    ''' Must match the 120 given to the "Last Run" column in LoadData, or the two visible columns
    ''' will not fill the grid exactly.
    ''' </summary>
    Private LastRunColumnWidth As Integer = 120

End Class
