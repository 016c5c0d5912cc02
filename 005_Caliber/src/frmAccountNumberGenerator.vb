' Lets the user pick active clients in a grid and run account number generation for each selected
' one through a stored procedure. The constructor drops inactive clients, shows only the name
' column and preselects clients whose AccountNumbersRun flag is false. Run asks for confirmation,
' then builds one procedure call per selected row from the radio option and check boxes. It
' collects failures, marks successful clients as run and unselects every processed row. The row
' style handler strikes out clients marked as run, using one shared font that is released when the
' form is disposed.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports SharedObjects

Public Class frmAccountNumberGenerator
    Dim bChecked As Boolean = True
    Private fntStrikeout As Drawing.Font
    Public Sub New(ByRef arClients As ArrayList, bSelectCurrentClientOnly As Boolean)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        ' Only clients with IsActive set reach the grid, so inactive clients can never be selected
        ' or run.
        Dim lstActiveClients As New List(Of Common_Objects.Client)
        For Each cl As Common_Objects.Client In arClients
            If cl.IsActive Then lstActiveClients.Add(cl)
        Next

        gcMain.DataSource = lstActiveClients

        Dim aAllowColumns() As String = {"Name"}

        'Hide any columns not in the allow list.
        For Each DevGridCol As GridColumn In gvMain.Columns
            DevGridCol.Visible = aAllowColumns.Contains(DevGridCol.FieldName)
            ' IndexOf gives -1 for any field outside the allow list, so only "Name" keeps a
            ' visible position, at index 0.
            DevGridCol.VisibleIndex = aAllowColumns.ToList.IndexOf(DevGridCol.FieldName)
            DevGridCol.Caption = FixColumnHeader(DevGridCol.FieldName)
        Next
        gvMain.BestFitColumns()

        ' Select all, unless we've already run that client
        For i As Integer = 0 To gvMain.RowCount - 1
            ' Rows are preselected only when the client has not been run yet, so already processed
            ' clients start unselected.
            If Not DirectCast(gvMain.GetRow(i), Common_Objects.Client).AccountNumbersRun Then gvMain.SelectRow(i)
        Next
    End Sub
    ''' <summary>
    ''' Maps a field name to its grid caption: "Name" becomes "Client" and any other name is
    ''' returned unchanged.
    ''' </summary>
    Public Function FixColumnHeader(ByVal fn As String) As String
        Select Case fn
            Case Is = "Name" : Return "Client"
            Case Else : Return fn
        End Select
    End Function

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Setting DialogResult closes the form when it is shown modally, and the caller gets
        ' Cancel.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnRun_Click(sender As Object, e As EventArgs) Handles btnRun.Click
        Dim aErrors As New ArrayList
        If rMoveToPrior.Checked Then
            ' The destructive options get an extra warning first, so choosing one of them means
            ' answering two prompts before anything runs.
            If MsgBox("You should only use this option if you are not using prior account numbers because this will cause data in the [PriorAccountNumber] field to be overwritten." & vbNewLine & vbNewLine &
                      "Are you sure you want to proceed with this action?",
                       MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "WARNING:  Possible Data Loss") = MsgBoxResult.No Then
                Exit Sub
            End If
        ElseIf rOverwrite.Checked Then
            If MsgBox("You should only use this option if you don't care about the existing account number because this will option will cause data in the [AccountNumber] field to be overwritten." & vbNewLine & vbNewLine &
                      "Are you sure you want to proceed with this action?",
                       MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "WARNING:  Possible Data Loss") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' This last confirmation is asked whatever option is chosen.
        If MsgBox("This action cannot be undone." & vbNewLine & vbNewLine &
                  "Are you absolutely sure you want to proceed with this action?",
                   MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "WARNING:  Possible Data Loss") = MsgBoxResult.No Then Exit Sub

        Dim lRows As New List(Of Integer)
        ' Each selected row is processed on its own, so one failing client does not stop the
        ' others.
        For Each Row As Integer In gvMain.GetSelectedRows
            Dim drClient = DirectCast(gvMain.GetRow(Row), Common_Objects.Client)

            Dim rc As Integer = 0
            Dim emsg As String = ""

            Dim errormessage As New ErrorMessage
            Dim sCleanupType As CleanUpTypes
            If rOverwrite.Checked Then
                sCleanupType = CleanUpTypes.Overwrite
            ElseIf rMoveToPrior.Checked Then
                sCleanupType = CleanUpTypes.MoveToPrior
            Else
                ' When neither radio button is checked, the cleanup mode is MoveToAccountNumber2.
                sCleanupType = CleanUpTypes.MoveToAccountNumber2
            End If

            ' Example: with Overwrite chosen, rerun allowed and do-not-overwrite unchecked, the
            ' arguments are the client ID, 0, the Overwrite value, 1, 0, 0, 'User Initiated' and
            ' the current user's RefID.
            Dim s As String = "EXEC GenerateAccountNumbers " & iNull(drClient.ClientID, 1, True) & ", 0, " & iNull(sCleanupType, 1, True) &
                ", " & IIf(chkAllowRerun.Checked, 1, 0) & ", " & IIf(chkDoNotOverwrite.Checked, 1, 0) & ", 0, " & sNull("User Initiated", 1, True) & ", " & iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
            ' A False result means the call itself failed, and emsg is shown as the error.
            ' Otherwise the integer returned in rc decides success.
            If DT.SelectScalarInteger(s, rc, emsg) Then

                ' An rc of 1 counts as a failed generation. Any other value marks the client as
                ' run, which makes the row style handler strike it out.
                If rc = 1 Then 'No need to stock the report type object
                    errormessage.ErrorType = ErrorMessageTypes.NOTREPORTSPECIFIC
                    errormessage.Message = "Unable to generate account numbers for " & drClient.Name & "."
                    aErrors.Add(errormessage)
                Else
                    drClient.AccountNumbersRun = True
                End If
            Else    'Error
                errormessage.ErrorType = ErrorMessageTypes.NOTREPORTSPECIFIC
                errormessage.Message = emsg
                aErrors.Add(errormessage)
            End If
            ' Rows are recorded whether they succeeded or failed, so every processed row is
            ' unselected afterwards.
            lRows.Add(Row)
        Next

        For Each Row As Integer In lRows
            gvMain.UnselectRow(Row)
        Next

        'Check for any errors
        If aErrors.Count > 0 Then
            Dim msg As String = ""
            ' The messages are joined with line breaks, with no break before the first one, so all
            ' failures appear in a single box.
            For iError = 0 To aErrors.Count - 1
                If iError = 0 Then
                    msg = DirectCast(aErrors(iError), ErrorMessage).Message
                Else
                    msg &= vbNewLine & DirectCast(aErrors(iError), ErrorMessage).Message
                End If
            Next
            MsgBox(msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Errors")
        Else
            MsgBox("Account number generation has completed successfully.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
        End If

    End Sub

    Private Sub rMoveToPrior_CheckedChanged(sender As Object, e As EventArgs) Handles rMoveToPrior.CheckedChanged
        If rMoveToPrior.Checked Then
            MsgBox("This option will cause the newly generated account numbers to be written into the [AccountNumber] field and the existing account numbers moved into the [PriorAccountNumber] field.  Clicking 'Run' will cause any data in the [PriorAccountNumber] field to be overwritten.", MsgBoxStyle.Exclamation, "WARNING: Possible Data Loss")
        End If
    End Sub

    Private Sub rOverwrite_CheckedChanged(sender As Object, e As EventArgs) Handles rOverwrite.CheckedChanged
        If rOverwrite.Checked Then
            MsgBox("This option will cause the newly generated account numbers to be written into the [AccountNumber] field.  Clicking 'Run' will cause any data in the [AccountNumber] field to be overwritten.", MsgBoxStyle.Exclamation, "WARNING: Possible Data Loss")
        End If
    End Sub

    Private Sub chkAllowRerun_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowRerun.CheckedChanged
        ' Do-not-overwrite can be changed only while reruns are allowed. A disabled check box
        ' keeps its Checked value, and that value is still sent to the procedure.
        chkDoNotOverwrite.Enabled = chkAllowRerun.Checked
        ' The warning appears only when reruns are turned on and previously generated numbers are
        ' not protected.
        If chkAllowRerun.Checked And chkDoNotOverwrite.Checked = False Then
            MsgBox("This option will cause the newly generated account numbers (which could be different from the previous run) to be written into the [AccountNumber] field.  Clicking 'Run' will cause any data in the [AccountNumber] field to be overwritten, unless you check the 'Don't overwrite previously generated account numbers' checkbox.", MsgBoxStyle.Exclamation, "WARNING: Possible Data Loss")
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("https://docs.example/documents/AccountNumberingSystem.pdf")
    End Sub

    Private Sub gvMain_RowStyle(sender As Object, e As RowStyleEventArgs) Handles gvMain.RowStyle
        ' Negative handles are not data rows, so GetRow is called only for rows that have a client
        ' behind them.
        If e.RowHandle >= 0 Then
            Dim drClient = DirectCast(gvMain.GetRow(e.RowHandle), Common_Objects.Client)
            If drClient.AccountNumbersRun Then
                ' The strikeout font is built once from the first struck-out row's font and reused
                ' for every later row.
                If fntStrikeout Is Nothing Then fntStrikeout = New Drawing.Font(e.Appearance.Font, Drawing.FontStyle.Strikeout)
                e.Appearance.Font = fntStrikeout
            End If
        End If
    End Sub

    Private Sub frmAccountNumberGenerator_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' The font is the form's only owned drawing resource, and it is released here because it
        ' lives for the whole life of the form.
        If fntStrikeout IsNot Nothing Then fntStrikeout.Dispose()
        fntStrikeout = Nothing
    End Sub
End Class
