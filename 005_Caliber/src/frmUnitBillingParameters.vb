' Lets a user maintain the list of unit billing parameters in a dialog. On load, the list box is
' filled from the LoadUnitBillingParameters procedure, and each entry holds the parameter text and
' its ID. New, Edit and Delete change only the list box and enable the Save button, so nothing
' reaches the database until Save. Save marks every stored parameter as deleted and then sends
' each remaining list entry back with its ID. Every handler repeats the same timing and
' fault-logging wrapper around its work.
Imports System.Collections.Generic

Imports ControlsLib
Imports Common_Objects
Imports CaliberData
Imports SharedObjects
Imports AlmeVo
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors

Public Class frmUnitBillingParameters
    Private Sub frmUnitBillingParameters_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Enter, Fault and Log bracket the handler under the same category string. A failure is
        ' logged and then rethrown, so the caller still sees it. Finally records the elapsed time
        ' whether or not the body failed.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            LoadBillingParameters()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub
    Private Sub LoadBillingParameters()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Entry", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            Dim ds As New DataSet
            Dim errStr As String = ""
            Dim sqlStr As String = ""

            sqlStr = "EXEC LoadUnitBillingParameters"

            ' The list is cleared and rebuilt only when the fill succeeds; otherwise the current
            ' items stay as they are.
            If DT.SelectFill(sqlStr, "Params", ds, errStr) Then
                lstMain.Items.Clear()
                For Each dr As DataRow In ds.Tables("Params").Rows
                    ' Each row becomes a ListItem whose text comes from the Parameter column and
                    ' whose value comes from ParameterID. That value is the ID that Save later
                    ' sends back.
                    lstMain.Items.Add(New ListItem(xNullFunctions.sNull(dr("Parameter"), 0, True), xNullFunctions.iNull(dr("ParameterID"), 0, True)))
                Next

                If lstMain.Items.Count > 0 Then
                    ' Selecting the first row raises SelectedIndexChanged, which turns on Edit and
                    ' Delete. With no rows, those buttons keep whatever state they already had.
                    lstMain.SelectedIndex = 0
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    Private Sub tsbNew_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNew.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' InputBox returns an empty string both for blank input and for Cancel, so in either
            ' case nothing is added.
            Dim st As String = InputBox("Please enter the new parameter:", "New Unit Billing Parameter")
            If st <> "" Then
                ' Value 0 marks an entry created in this session with no stored ID, and Save
                ' passes that 0 through unchanged.
                Dim li As ListItem = New ListItem(st, 0)
                lstMain.Items.Add(li)
                lstMain.SelectedItem = li
                btnSave.Enabled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub
    Private Sub tsbEdit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEdit.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If lstMain.SelectedItem IsNot Nothing Then
                ' The prompt starts with the current name, so the user edits the existing text.
                Dim st As String = InputBox("Please enter the new name for this parameter:", "Edit Unit Billing Parameter", CType(lstMain.SelectedItem, ListItem).Text)
                ' Nothing happens when the prompt is cancelled or the name is left unchanged, so
                ' the Save button keeps its prior state.
                If st <> "" And st <> CType(lstMain.SelectedItem, ListItem).Text Then
                    Dim li As ListItem = lstMain.SelectedItem
                    ' The same ListItem object is removed, renamed and added back. It keeps its
                    ' Value, so Save sends the original ID with the new text. After Add it sits
                    ' wherever Add places it, not at its old index.
                    lstMain.Items.Remove(li)
                    li.Text = st
                    lstMain.Items.Add(li)
                    lstMain.SelectedItem = li
                    btnSave.Enabled = True
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    Private Sub tsbDelete_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If lstMain.SelectedItem IsNot Nothing Then
                Dim res = MsgBox("Are you sure you want to delete this Unit Billing Parameter?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete")
                If res = vbYes Then
                    ' Removal affects only the list. The stored row goes away on Save, because
                    ' Save first marks everything deleted and then re-sends only the entries still
                    ' listed.
                    lstMain.Items.Remove(lstMain.SelectedItem)
                    If lstMain.Items.Count > 0 Then
                        ' Selection moves to the first remaining item so that Edit and Delete stay
                        ' usable without another click.
                        lstMain.SelectedIndex = 0
                    End If
                    btnSave.Enabled = True
                End If


            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim errStr As String = ""
            Dim sqlStr As String = ""
            ' The order of steps matters. Every stored parameter is first marked deleted, tagged
            ' with the current user's RefID, and then each listed item is saved. Any stored
            ' parameter not re-sent by the loop is therefore left with only the delete mark.
            sqlStr = "EXEC MarkAllUnitBillingParametersAsDeleted " & iNull(gUsr.RefID, 1, True)

            DT.ExecuteSQL(sqlStr, errStr, Nothing)
            ' For example, with items A (ID 4) and B (ID 0), the loop runs
            ' SaveUnitBillingParameter twice: once with A and 4, and once with B and 0. Each call
            ' ends with the user's RefID.
            For Each li As ListItem In lstMain.Items

                sqlStr = "EXEC SaveUnitBillingParameter " & sNull(li.Text, 1, True) & ", " & iNull(li.Value, 1, True) & ", " & iNull(gUsr.RefID, 1, True)
                DT.ExecuteSQL(sqlStr, errStr, Nothing)
            Next

            ' Setting DialogResult closes a modally shown form. This line is reached only if none
            ' of the calls above threw.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Cancel writes nothing, so all list edits made since the dialog opened are discarded.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try

    End Sub

    Private Sub lstMain_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstMain.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Edit and Delete are enabled exactly when an item is selected. SelectedIndex is -1
            ' when there is no selection, which disables both.
            tsbEdit.Enabled = lstMain.SelectedIndex >= 0
            tsbDelete.Enabled = lstMain.SelectedIndex >= 0
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try

    End Sub
End Class
