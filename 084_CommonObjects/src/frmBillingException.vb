' Builds a suspend-type account exception for one unit account, either new or prefilled from an
' existing exception. Each constructor fills a checked list with the account's billing records
' from a stored procedure. Save validates the reason and selection, writes them into the exception
' object and, if requested, persists it before closing with OK. Callers read the result through
' ExceptionObject, and a lone ID of -1 stands for all billing records.
Imports SharedObjects
Imports AlmeVo

Public Class frmBillingException
    Dim mUnitAccountID As Integer = 0
    Dim mAccountEX As AccountException
    Dim _PushToDatabase As Boolean = True
    ''' <summary>
    ''' mAccountEX stays Nothing here until Save passes validation, so ExceptionObject returns
    ''' Nothing after a cancel.
    ''' </summary>
    Public Sub New(ByVal iUnitAccountID As Integer, ByVal bPushToDatabase As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mUnitAccountID = iUnitAccountID
        _PushToDatabase = bPushToDatabase
        LoadBillingRecords()
    End Sub
    ''' <summary>
    ''' LoadBillingRecords must run before the prefill below, because stored IDs are matched against
    ''' the loaded list items.
    ''' </summary>
    Public Sub New(ByVal bex As AccountException, ByVal bPushToDatabase As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        mAccountEX = bex
        mUnitAccountID = bex.UnitAccountID
        LoadBillingRecords()
        Me.dtpEndDate.Value = bex.EndDate
        txtReason.Text = bex.Reason
        ' Only a list holding exactly one ID, -1, means all records; checking chkAll also disables
        ' the list through its CheckedChanged handler.
        If bex.BillingRecordIDS.Count = 1 AndAlso bex.BillingRecordIDS(0) = -1 Then
            chkAll.Checked = True
        End If
        If Not chkAll.Checked Then
            ' Each stored ID is compared with every loaded item; IDs that match no loaded record
            ' are skipped without notice.
            For Each biid As Integer In bex.BillingRecordIDS
                For i As Integer = 0 To Me.clbBillingRecords.Items.Count - 1
                    If CType(Me.clbBillingRecords.Items(i), ComboObj).ID = biid Then
                        Me.clbBillingRecords.SetItemChecked(i, True)
                    End If
                Next
            Next
        End If

        _PushToDatabase = bPushToDatabase
    End Sub
    ''' <summary>
    ''' When built from an existing exception this is the same object that was passed in, updated in
    ''' place by Save.
    ''' </summary>
    Public ReadOnly Property ExceptionObject() As AccountException
        Get
            Return mAccountEX
        End Get
    End Property
    Private Sub LoadBillingRecords()
        Try
            Dim ds As DataSet
            Dim campParams() As OleDb.OleDbParameter
            Dim errCode As String
            ds = New DataSet
            campParams = New System.Collections.ArrayList() From {
                BuildParam.BuildParam(OleDb.OleDbType.Integer, mUnitAccountID, "@UnitAccountID", ParameterDirection.Input)
                }.ToArray(GetType(OleDb.OleDbParameter))
            errCode = ""
            ' On failure the error text is shown and the list stays empty, so only the all-records
            ' option can pass validation.
            If Globals.DT.ExecuteSPFill("[GetBillingRecordsForUnitAccountID]", campParams, "BR", ds, errCode) = False Then
                MsgBox(errCode, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            For Each dr As DataRow In ds.Tables("BR").Rows
                Dim s As String = ""
                'set text
                Dim description As String = xNullFunctions.sNull(dr("Description"), , True)
                ' Produces text like "Name (Description) - start - end", dropping the brackets
                ' when the description is empty.
                s = xNullFunctions.sNull(dr("Name")) & IIf(description = "", "", " (" & description & ")") & " - "
                s &= CDate(xNullFunctions.dNull(dr("StartDate"))).ToShortDateString & " - " & CDate(xNullFunctions.dNull(dr("EndDate"))).ToShortDateString
                ' Known frequencies add a prefix, giving for example "Monthly - Name - start -
                ' end"; any other value leaves the text unprefixed.
                Select Case CType(xNullFunctions.iNull(dr("Frequency")), Enums.Frequencies)
                    Case Enums.Frequencies.Annually
                        s = "Annual - " & s
                    Case Enums.Frequencies.Monthly
                        s = "Monthly - " & s
                    Case Enums.Frequencies.Quarterly
                        s = "Quarterly - " & s
                    Case Enums.Frequencies.SemiAnnually
                        s = "Semi-Annual - " & s
                End Select
                ' The record ID travels with the display text so prefill and Save can map checked
                ' rows back to IDs.
                Me.clbBillingRecords.Items.Add(New ComboObj(xNullFunctions.iNull(dr("BillingRecordID")), s))
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End Try

    End Sub
    Private Sub frmBillingException_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If Me.txtReason.Text.Trim = "" Then
            MsgBox("You must enter a reason before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        ' Checking chkAll skips this check, since the -1 marker replaces any selection.
        If Not chkAll.Checked AndAlso Me.clbBillingRecords.CheckedItems.Count = 0 Then
            MsgBox("You must select at least one billing record in order to create this exception.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        If mAccountEX Is Nothing Then
            mAccountEX = New AccountException
            mAccountEX.UnitAccountID = mUnitAccountID
        End If
        mAccountEX.EndDate = Me.dtpEndDate.Value
        ' The type is always set to Suspend, replacing whatever type an existing exception had.
        mAccountEX.ExceptionType = Enums.ExceptionTypes.Suspend
        mAccountEX.Reason = Me.txtReason.Text.Trim
        If chkAll.Checked Then
            ' Clearing first makes the saved IDs replace, rather than extend, those from a
            ' prefilled exception.
            mAccountEX.BillingRecordIDS.Clear()
            mAccountEX.BillingRecordIDS.Add(-1)
        Else
            'build billing record IDS
            mAccountEX.BillingRecordIDS.Clear()
            For i As Integer = 0 To Me.clbBillingRecords.Items.Count - 1
                If clbBillingRecords.GetItemChecked(i) Then
                    mAccountEX.BillingRecordIDS.Add(CType(Me.clbBillingRecords.Items(i), ComboObj).ID)
                End If
            Next
        End If
        ' When false, the object is only filled in and handed back through ExceptionObject.
        If _PushToDatabase Then
            Dim errCode As String
            errCode = ""
            ' The fields above are already written when this runs; on failure the dialog stays
            ' open for another try.
            If Not mAccountEX.Save(errCode) Then
                MsgBox(errCode, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
        End If
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        ' Disabling the list keeps its check marks, but Save ignores them while chkAll is checked.
        If chkAll.Checked Then
            Me.clbBillingRecords.Enabled = False
        Else
            Me.clbBillingRecords.Enabled = True
        End If
    End Sub

    Private Sub frmBillingException_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
