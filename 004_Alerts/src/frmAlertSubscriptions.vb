''' <summary>
''' Shows one user's alert subscriptions in a grid and saves the ones the user changes. The
''' constructor sets the global user fields and then calls LoadForm. LoadForm fills mDS with four
''' tables from stored procedures and merges the static and the configured alert types into
''' mDTAlerts, one row per alert, with a Subscribed flag and a parameter summary. It then builds
''' grid rows whose Tag is the matching DataRow. Checkbox edits and the check-all and uncheck-all
''' boxes write back through that Tag and set Changed, and Save sends only the changed rows to
''' UpdateSubscription.
''' </summary>
Public Class frmAlertSubscriptions

    Private mUserID As Integer = 0
    ''' <summary>
    ''' Holds the StaticAlertTypes, AlertTypes, Subscriptions and Parameters tables;
    ''' GetSpecificParams reads Parameters, so LoadForm must fill it before any call.
    ''' </summary>
    Private mDS As DataSet

    Private SQL As String = ""
    ''' <summary>
    ''' One row per listed alert; Changed marks the rows Save must send, and grid rows reference
    ''' these DataRows through their Tag.
    ''' </summary>
    Private mDTAlerts As DataTable

    Public Sub New(ByVal iUserID As Integer, ByVal gUserID As Integer, ByVal gUserName As String, ByVal gPassword As String)
        MyBase.New()  'This call is required by the Windows Form Designer.
        InitializeComponent()   'Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        ' Set Globals
        SharedObjects.Globals.gUsr.RefID = gUserID
        ' These globals are set before LoadForm runs, and UpdateSubscription later reads RefID for
        ' @UserID.
        SharedObjects.Globals.gUsr.Username = gUserName
        SharedObjects.Globals.gUsr.Password = gPassword

        ' Must be assigned before LoadForm, because the Subscriptions query is built from it.
        mUserID = iUserID
        LoadForm()
    End Sub

    Private Sub LoadForm()
        Try
            ' A failed load only shows a message and moves on; if a table is then missing,
            ' Tables(name) returns Nothing, the later Select throws, and the outer Catch reports
            ' it.
            Dim er As String = ""

            mDS = New DataSet
            ' LoadStaticAlertTypes
            SQL = "EXEC [LoadStaticAlertTypes]"
            If Globals.DT.SelectFill(SQL, "StaticAlertTypes", mDS, er) = False Then
                MsgBox(er, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If

            ' LoadAllAlertTypes
            SQL = "EXEC [LoadAllAlertTypes]"
            If Globals.DT.SelectFill(SQL, "AlertTypes", mDS, er) = False Then
                MsgBox(er, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If

            ' LoadUserSubscriptions
            SQL = "EXEC [LoadUserSubscriptions] " & AlmeVo.xNullFunctions.iNull(mUserID, 1, True)
            If Globals.DT.SelectFill(SQL, "Subscriptions", mDS, er) = False Then
                MsgBox(er, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If

            ' LoadAllAlertParams
            SQL = "EXEC [LoadAllAlertParams]"
            If Globals.DT.SelectFill(SQL, "Parameters", mDS, er) = False Then
                MsgBox(er, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If

            ' Subscribed, AlertText and Parameters become the grid cells through LoadParams;
            ' AlertID and Changed are kept only for saving.
            mDTAlerts = New DataTable
            mDTAlerts.Columns.Add("Subscribed", GetType(Boolean))
            mDTAlerts.Columns.Add("AlertID", GetType(Integer))
            mDTAlerts.Columns.Add("AlertText", GetType(String))
            mDTAlerts.Columns.Add("Parameters", GetType(String))
            mDTAlerts.Columns.Add("Changed", GetType(Boolean))
            mDTAlerts.Columns.Add("DisplayName", GetType(String))

            ' Only enabled static types are listed; they always get an empty Parameters text.
            For Each dr As DataRow In mDS.Tables("StaticAlertTypes").Select("Enabled = " & AlmeVo.xNullFunctions.bNull(True, 1, True))
                Dim NewRow2 As DataRow = mDTAlerts.NewRow()
                NewRow2("Changed") = False
                NewRow2("AlertID") = AlmeVo.xNullFunctions.iNull(dr("ID"), 0, True)

                NewRow2("AlertText") = AlmeVo.xNullFunctions.sNull(dr("AlertTypeText"), 0, True)

                NewRow2("Subscribed") = False

                ' The loop only tests whether any subscription row exists for this id; it stops at
                ' the first match.
                Dim rowList As DataRow() = mDS.Tables("Subscriptions").Select("AlertTypeID = " & AlmeVo.xNullFunctions.iNull(dr("ID"), 1, True))
                For i As Integer = 0 To rowList.Length - 1
                    Dim dRow As DataRow = rowList(i)
                    NewRow2("Subscribed") = True
                    Exit For
                Next i

                NewRow2("Parameters") = ""
                mDTAlerts.Rows.Add(NewRow2)
            Next

            Dim sAlertName As String = ""
            Dim sParams As String = ""
            For Each dr As DataRow In mDS.Tables("AlertTypes").Rows
                Dim NewRow1 As DataRow = mDTAlerts.NewRow()
                ' The name is the type name, then " | " and DisplayName, then " - " and
                ' AlertTypeText unless that text equals the whole name so far, ignoring case.
                ' Example: type "Deposit", DisplayName "Big", text "Large" gives "Deposit | Big -
                ' Large"; with no DisplayName and text "deposit" it stays "Deposit".
                sAlertName = Alerts.Globals.GetNameBasedOnType(AlmeVo.xNullFunctions.iNull(dr("AlertTypeID"), 0, True))
                If AlmeVo.xNullFunctions.sNull(dr("DisplayName"), 0, True) <> "" Then
                    If sAlertName = "" Then
                        sAlertName = AlmeVo.xNullFunctions.sNull(dr("DisplayName"), 0, True)
                    Else : sAlertName = sAlertName & " | " & AlmeVo.xNullFunctions.sNull(dr("DisplayName"), 0, True)
                    End If
                End If
                If AlmeVo.xNullFunctions.sNull(dr("AlertTypeText"), 0, True) <> "" Then
                    If sAlertName <> "" Then
                        If AlmeVo.xNullFunctions.sNull(dr("AlertTypeText"), 0, True).ToLower <> sAlertName.ToLower Then
                            sAlertName = sAlertName & " - " & AlmeVo.xNullFunctions.sNull(dr("AlertTypeText"), 0, True)
                        End If
                    Else : sAlertName = AlmeVo.xNullFunctions.sNull(dr("AlertTypeText"), 0, True)
                    End If
                End If
                If sAlertName = " - " Then sAlertName = ""
                NewRow1("Changed") = False
                ' Configured alerts use their own ID column, not AlertTypeID, both here and when
                ' matching subscriptions and parameters.
                NewRow1("AlertID") = AlmeVo.xNullFunctions.iNull(dr("ID"), 0, True)
                NewRow1("AlertText") = sAlertName

                NewRow1("Subscribed") = False
                Dim rowList As DataRow() = mDS.Tables("Subscriptions").Select("AlertTypeID = " & AlmeVo.xNullFunctions.iNull(dr("ID"), 1, True))
                For i As Integer = 0 To rowList.Length - 1
                    Dim dRow As DataRow = rowList(i)
                    NewRow1("Subscribed") = True
                    Exit For
                Next i

                sParams = ""
                ' Type values 9 to 16 and 18 to 22 get a summary (amount, then counted lists);
                ' every other type lists each displayed parameter.
                Select Case CType(AlmeVo.xNullFunctions.iNull(dr("AlertTypeiD"), 0, True), AlmeVo.Enums.AlertEventTypes)

                    Case 9 To 16, 18 To 22
                        ' Get Amount first
                        Dim rowList1 As DataRow() = mDS.Tables("Parameters").Select("AlertTypeID = " & AlmeVo.xNullFunctions.iNull(dr("ID"), 1, True) & " AND Display = 1")
                        For i1 As Integer = 0 To rowList1.Length - 1
                            Dim dr2 As DataRow = rowList1(i1)

                            ' Only the first parameter named amount (case and spaces ignored)
                            ' counts, and it is shown only when above zero; Exit For stops the
                            ' search even when that value is zero.
                            If AlmeVo.xNullFunctions.sNull(dr2("AlertParameterName"), 0, True).Trim.ToLower() = "amount" Then
                                If AlmeVo.xNullFunctions.decNull(dr2("AlertParameterValue"), 0, True) > 0 Then
                                    If sParams <> "" Then sParams = sParams & " | "
                                    sParams = sParams & "Amount : " & AlmeVo.xNullFunctions.decNull(dr2("AlertParameterValue"), 0, True).ToString
                                End If
                                Exit For
                            End If
                        Next i1

                        ' The call order fixes the text order. Example: amount 50, one client and
                        ' three payees give "Amount : 50 | Client : <value> | Payees : 3".
                        GetSpecificParams(AlmeVo.xNullFunctions.iNull(dr("ID"), 0, True), "Client", "client", sParams)
                        GetSpecificParams(AlmeVo.xNullFunctions.iNull(dr("ID"), 0, True), "Payee", "payee", sParams)
                        GetSpecificParams(AlmeVo.xNullFunctions.iNull(dr("ID"), 0, True), "Group", "group", sParams)
                        GetSpecificParams(AlmeVo.xNullFunctions.iNull(dr("ID"), 0, True), "Owner Account", "unitaccount", sParams)

                    Case Else
                        Dim rowList1 As DataRow() = mDS.Tables("Parameters").Select("AlertTypeID = " & AlmeVo.xNullFunctions.iNull(dr("ID"), 1, True) & " AND Display = 1")
                        For i1 As Integer = 0 To rowList1.Length - 1
                            Dim dr2 As DataRow = rowList1(i1)
                            ' Generic form "Name : value; Name : value", with the value formatted
                            ' by parameter type; a type outside these four cases leaves just "Name
                            ' : ".
                            If sParams <> "" Then sParams = sParams & "; "
                            sParams = sParams & AlmeVo.xNullFunctions.sNull(dr2("AlertParameterName"), 0, True) & " : "
                            Select Case CType(AlmeVo.xNullFunctions.iNull(dr2("AlertParameterType"), 0, True), AlmeVo.Enums.AlertParameterTypes)
                                Case AlmeVo.Enums.AlertParameterTypes.bit
                                    sParams = sParams & AlmeVo.xNullFunctions.bNull(dr2("AlertParameterValue"), 0, True).ToString
                                Case AlmeVo.Enums.AlertParameterTypes.money
                                    sParams = sParams & AlmeVo.xNullFunctions.decNull(dr2("AlertParameterValue"), 0, True).ToString
                                Case AlmeVo.Enums.AlertParameterTypes.uid
                                    sParams = sParams & AlmeVo.xNullFunctions.iNull(dr2("AlertParameterValue"), 0, True).ToString
                                Case AlmeVo.Enums.AlertParameterTypes.strings
                                    sParams = sParams & AlmeVo.xNullFunctions.sNull(dr2("AlertParameterValue"), 0, True).ToString
                            End Select
                        Next i1
                End Select
                NewRow1("Parameters") = sParams
                mDTAlerts.Rows.Add(NewRow1)
            Next

            ' Rows are taken sorted by AlertText, and two alerts are left out by exact match on
            ' the finished text.
            For Each dr2 As DataRow In mDTAlerts.Select("", "AlertText")
                If Not dr2("AlertText") = "Global Message" And Not dr2("AlertText") = "Pending Change of Owner" Then
                    ' The Tag keeps the source DataRow, so edits and Save can write back to
                    ' mDTAlerts.
                    Dim rr As New ControlsLib.DJDataGridViewRow With {.Tag = dr2}
                    rr.CreateCells(dgAlerts, LoadParams(dr2))
                End If
            Next

            dgAlerts.SetProperties()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one labelled part to sOutput for the displayed parameters whose name matches
    ''' sColumnValue, joined with " | "; it adds nothing when no parameter matches.
    ''' </summary>
    Private Sub GetSpecificParams(ByVal rowID As Integer, ByVal sLabel As String, ByVal sColumnValue As String, ByRef sOutput As String)
        Try
            Dim iCount As Integer = 0
            Dim sParams As String = ""

            Dim rowList1 As DataRow() = mDS.Tables("Parameters").Select("AlertTypeID = " & AlmeVo.xNullFunctions.iNull(rowID, 1, True) & " AND Display = 1")
            For f As Integer = 0 To rowList1.Length - 1
                Dim dr2 As DataRow = rowList1(f)
                If AlmeVo.xNullFunctions.sNull(dr2("AlertParameterName"), 0, True).Trim.ToLower() = sColumnValue Then
                    iCount = iCount + 1
                    ' One match shows its value, for example "Client : 7"; further matches are
                    ' only counted.
                    If iCount <= 1 Then
                        sParams = sLabel & " : " & AlmeVo.xNullFunctions.sNull(dr2("AlertParameterValue"), 0, True)
                    End If
                End If
            Next

            ' Several matches replace the value with a count under a plural label: three payees
            ' give "Payees : 3".
            If iCount > 1 Then
                sParams = sLabel & "s : " & iCount.ToString
            End If

            If sParams <> "" Then
                If sOutput <> "" Then
                    sOutput = sOutput & " | "
                End If
                sOutput = sOutput & sParams
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Cell values go in grid column order: checkbox first, which is why the change handler reads
    ''' column 0, then alert text, then the parameter summary.
    ''' </summary>
    Private Function LoadParams(ByVal rr As Object) As Object()
        Dim l As New ArrayList
        l.Add(AlmeVo.xNullFunctions.bNull(rr("Subscribed"), 0, True))
        l.Add(AlmeVo.xNullFunctions.sNull(rr("AlertText"), 0, True))
        l.Add(AlmeVo.xNullFunctions.sNull(rr("Parameters"), 0, True))
        Return l.ToArray(GetType(Object))
    End Function

    ''' <summary>
    ''' Sends one row to SaveAlertSubscription with four OleDb parameters. It returns False with
    ''' erMsg set when the procedure reports failure or any step throws, and True otherwise.
    ''' </summary>
    Public Function UpdateSubscription(ByVal dr As DataRow, ByRef erMsg As String) As Boolean
        Try
            Dim l As New ArrayList
            Dim param As System.Data.OleDb.OleDbParameter = Nothing

            ' @AlertTypeID int 
            param = New System.Data.OleDb.OleDbParameter
            param.ParameterName = "@AlertTypeID"
            param.OleDbType = OleDb.OleDbType.Integer
            param.Value = AlmeVo.xNullFunctions.iNull(dr("AlertID"), 0, True)
            l.Add(param)

            ' @SubscriptionUserID int 
            param = New System.Data.OleDb.OleDbParameter
            param.ParameterName = "@SubscriptionUserID"
            param.OleDbType = OleDb.OleDbType.Integer
            param.Value = mUserID
            l.Add(param)

            ' @Enabled bit
            param = New System.Data.OleDb.OleDbParameter
            param.ParameterName = "@Enabled"
            param.OleDbType = OleDb.OleDbType.Boolean
            ' Enabled carries the row's current Subscribed value, so unsubscribing is saved by the
            ' same call as subscribing.
            param.Value = AlmeVo.xNullFunctions.bNull(dr("Subscribed"), 0, True)
            l.Add(param)

            ' @UserID 
            param = New System.Data.OleDb.OleDbParameter
            param.ParameterName = "@UserID"
            param.OleDbType = OleDb.OleDbType.Integer
            param.Value = SharedObjects.Globals.gUsr.RefID
            l.Add(param)

            ' -- End parameters ----------------------------------------
            Dim params As System.Data.OleDb.OleDbParameter() = DirectCast(l.ToArray(GetType(System.Data.OleDb.OleDbParameter)), System.Data.OleDb.OleDbParameter())
            ' ----------------------------------------------------------
            If Globals.DT.ExecuteSP("SaveAlertSubscription", params, erMsg) Then
                ' continue on cool.
            Else : Return False
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    Public Sub SetChecked(ByVal bValue As Boolean)
        Try
            For Each vr As ControlsLib.DJDataGridViewRow In dgAlerts.AllRows
                ' Only rows whose cell differs from bValue are set and flagged, so Save resends no
                ' row that already had that value.
                If dgAlerts.GetCellValue(vr, DataGridViewTextBoxColumn2.Index) <> bValue Then
                    dgAlerts.SetCellValue(vr, DataGridViewTextBoxColumn2.Index, bValue)
                    CType(vr.Tag, DataRow)("Subscribed") = bValue
                    CType(vr.Tag, DataRow)("Changed") = True
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Sub dgAlerts_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgAlerts.CellValueChanged
        ' Column 0 is the Subscribed checkbox; RowIndex -1 is the header row and is ignored.
        If e.ColumnIndex = 0 AndAlso e.RowIndex >= 0 Then
            Dim row As DataGridViewRow = dgAlerts.AllRows.Item(e.RowIndex)
            CType(row.Tag, DataRow)("Changed") = True
            CType(row.Tag, DataRow)("Subscribed") = dgAlerts.GetCellValue(row, 0)
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Saving stops at the first failure, and the form stays open. Rows sent before it are
        ' already stored, and their Changed flags stay set, so a retry sends them again.
        For Each r As DataGridViewRow In dgAlerts.AllRows
            Dim dr As DataRow = r.Tag
            If AlmeVo.xNullFunctions.bNull(dr("Changed"), 0, True) Then
                Dim sMsg As String = ""
                If UpdateSubscription(dr, sMsg) Then

                Else
                    MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            End If
        Next
        ' Closes the dialog with OK only after every changed row was saved.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmAlertSubscriptions_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Every toggle checks all rows. If the user unchecks the box, forcing it back to checked
    ''' raises this handler a second time, which finds nothing left to change.
    ''' </summary>
    Private Sub cbCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles cbCheckAll.CheckedChanged
        SetChecked(True)
        cbCheckAll.Checked = True
    End Sub

    Private Sub cbUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles cbUncheckAll.CheckedChanged
        ' Mirrors check-all: the box is kept unchecked, so ticking it clears all rows and then
        ' re-runs once with no effect.
        SetChecked(False)
        cbUncheckAll.Checked = False
    End Sub

    Private Sub btnFormSize_Click(sender As Object, e As EventArgs) Handles btnFormSize.Click
        ' Reports the current form size as "(width, height)" in a message box.
        Dim sWidth As String = Me.Size.Width.ToString
        Dim sHeight As String = Me.Size.Height.ToString
        MsgBox("(" & sWidth & ", " & sHeight & ")")
    End Sub
End Class
