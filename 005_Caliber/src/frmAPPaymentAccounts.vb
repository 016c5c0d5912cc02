' Lets the user pick a default payment GL account for each client and save those choices. Load
' fills mDS with three stored-procedure results (clients, accounts and current defaults), then
' builds one label and one combo per client in Panel1, with the client ID kept in each control's
' Tag. Save reads only those combos and their Tags, not mDS, and turns each one into a statement
' that runs in one batch. Clear All resets every combo to its first item, which Load always makes
' "None".
Imports AlmeVo
Imports SharedObjects
Imports ControlsLib

Public Class frmAPPaymentAccounts
    ''' <summary>
    ''' Holds the Clients, GLAccounts and Defaults tables, which are filled only during Load.
    ''' </summary>
    Dim mDS As DataSet

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub

    Private Sub frmAPPaymentAccounts_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            mDS = New DataSet
            Dim sArgs() As OleDb.OleDbParameter
            Dim sErr As String

            ' The client list is filtered by the current user's RefID, with a DivParentID of 0.
            sArgs = CType((New ArrayList From {BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@DivParentID", ParameterDirection.Input, 0)}).ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
            sErr = ""
            ' A failed fill shows the error and stops before Panel1 is cleared, so the panel keeps
            ' whatever it already holds.
            If Not Globals.DT.ExecuteSPFill("[LoadClientsShort]", sArgs, "Clients", mDS, sErr) Then
                MsgBox(sErr, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            If Not Globals.DT.ExecuteSPFill("[LoadAllPaymentGLAccounts]", "GLAccounts", mDS, sErr) Then
                MsgBox(sErr, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            If Not Globals.DT.ExecuteSPFill("[LoadDefaultAPAccounts]", "Defaults", mDS, sErr) Then
                MsgBox(sErr, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            ' Labels sit at x=12 and combos at 12+202=214, and each client moves down 32; for
            ' example, the third client's combo is at y=4+64=68.
            Panel1.Controls.Clear()
            Dim lastX As Integer = 12
            Dim lastY As Integer = 4
            Dim fieldWidth As Integer = 202

            For Each dr As DataRow In mDS.Tables("Clients").Rows
                Dim lbl As New Label
                lbl.Text = sNull(dr("ClientName"), 0, True) & ":"
                ' The label and the combo both carry the client ID, but Save reads it only from
                ' the combo.
                lbl.Tag = iNull(dr("ClientID"), 0, True)
                lbl.Location = New Point(lastX, lastY + 2)
                lbl.AutoSize = False
                lbl.TextAlign = ContentAlignment.TopRight
                lbl.Width = 202
                Panel1.Controls.Add(lbl)

                Dim cbo As New BMComboBox
                cbo.Location = New Point(lastX + fieldWidth, lastY)
                cbo.Tag = iNull(dr("ClientID"), 0, True)
                cbo.Width = 560
                Panel1.Controls.Add(cbo)

                Dim accountID As Integer = 0
                ' If several default rows match, the last one wins; with none, accountID stays 0,
                ' which matches the "None" item.
                For Each obj As DataRow In mDS.Tables("Defaults").Select("ClientID = " & iNull(dr("ClientID"), 0, True))
                    accountID = CInt(iNull(obj("DefaultGLAccountID"), 0, True))
                Next

                Dim ci As ComboObj = Nothing

                ' "None" with ID 0 is always index 0, so it is the fallback selection and the item
                ' Clear All picks.
                Dim c As New SharedObjects.ComboObj(0, "None")
                cbo.Items.Add(c)
                ci = c

                For Each obj As DataRow In mDS.Tables("GLAccounts").Select("ClientID = " & iNull(dr("ClientID"), 0, True))
                    c = New SharedObjects.ComboObj(CInt(iNull(obj("AccountID"), 0, True)), sNull(obj("AccountDisplayName"), 0, True))
                    cbo.Items.Add(c)
                    ' When no account matches the default ID, ci stays on "None", so ci is never
                    ' Nothing by the next check.
                    If c.ID = accountID Then
                        ci = c
                    End If
                Next
                If Not ci Is Nothing Then cbo.SelectedItem = ci

                lastY += 32
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As System.EventArgs) Handles btnSave.Click
        Try
            btnSave.Enabled = False
            btnClose.Enabled = False
            ' Disabling the form and calling DoEvents shows the wait cursor before the database
            ' work begins.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            'Do Save
            Dim al As New ArrayList

            ' Every combo produces a statement, including ones left on "None", which sends account
            ' ID 0 for that client.
            For Each ctrl As Control In Panel1.Controls
                If TypeOf ctrl Is BMComboBox Then
                    Dim clientID As Integer = CInt(ctrl.Tag)
                    Dim accountID As Integer = 0
                    If Not DirectCast(ctrl, BMComboBox).SelectedItem Is Nothing Then
                        accountID = DirectCast(DirectCast(ctrl, BMComboBox).SelectedItem, SharedObjects.ComboObj).ID
                    End If
                    al.Add("EXEC [SaveDefaultAPAccount] " & iNull(clientID, 1, True) & ", " & iNull(accountID, 1, True))
                End If
            Next

            If al.Count > 0 Then
                Dim sErr As String = ""
                ' All statements run in one call; on failure, Exit Sub still runs Finally but
                ' skips setting DialogResult, so the dialog stays open.
                If Not Globals.DT.ExecuteMultiple(al, sErr) Then
                    MsgBox(sErr, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        Finally
            Me.Enabled = True
            btnSave.Enabled = True
            btnClose.Enabled = True
            Me.Cursor = Cursors.Default
        End Try

        ' Reached only after a successful save or when there are no combos; setting the result
        ' closes a modal dialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnClearALl_Click(sender As Object, e As EventArgs) Handles btnClearALl.Click
        Try
            For Each ctrl As Control In Panel1.Controls
                If TypeOf ctrl Is BMComboBox Then
                    ' Index 0 is the "None" item that Load adds to each combo.
                    DirectCast(ctrl, BMComboBox).SelectedIndex = 0
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

End Class
