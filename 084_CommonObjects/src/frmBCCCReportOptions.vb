' Shows a dialog where a client's cost centers are picked in a checked list and returns the picked
' IDs. The constructor stores the client ID and any preselected IDs, and the Load handler uses
' them to fill the list from a stored procedure. Save collects the checked IDs into SelectedCCIDs,
' while Cancel clears it, so callers should read it only after an OK result.
Imports AlmeVo

Public Class frmBCCCReportOptions

    Private mCCIDs As ArrayList = Nothing
    Private mClientID As Integer = Nothing
    Private mSelectedCCIDs As ArrayList = Nothing
    Private mShowCondensedFormatting As Boolean = Nothing

    Public Sub New(arCCIDs As ArrayList, iClientID As Integer, Optional showCondensedFormatting As Boolean = False, Optional isCondensedCurrencyFormatSelected As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        mCCIDs = arCCIDs
        mClientID = iClientID

        ' The checkbox is touched only when requested; otherwise its designer settings stand.
        If showCondensedFormatting Then
            chkUseCondensedCurrency.Visible = True
            chkUseCondensedCurrency.Checked = isCondensedCurrencyFormatSelected
        End If


    End Sub

    Private Function LoadCostCenters(ByVal iClientID As Integer, ByVal arCCIDs As ArrayList, ByRef erMsg As String) As Boolean
        Try
            Dim strSQL As String = ""
            Dim ds As New DataSet()

            strSQL = "EXEC [LoadCostCenters] " & xNullFunctions.iNull(iClientID, 1, True)
            If Not Globals.DT.SelectFill(strSQL, "CC", ds, erMsg) Then Return False

            ' The "NONE" entry has ID 0 and starts unchecked, unlike every loaded cost center.
            Dim co As New SharedObjects.ComboObj(0, "NONE")
            clbCostCenters.Items.Add(co, False)

            For Each dr As DataRow In ds.Tables("CC").Rows
                co = New SharedObjects.ComboObj(CInt(xNullFunctions.iNull(dr("CostCenterID"), 0, True)), xNullFunctions.sNull(dr("CostCenterNumber"), 0, True) & " - " & xNullFunctions.sNull(dr("CostCenterName"), 0, True))
                clbCostCenters.Items.Add(co, True)
            Next

            ' With an empty list, all loaded cost centers stay checked. Otherwise an item is
            ' checked only if its ID is in the list, and that includes "NONE" when 0 is present.
            If arCCIDs.Count > 0 Then
                For i = 0 To clbCostCenters.Items.Count - 1
                    clbCostCenters.SetItemChecked(i, arCCIDs.Contains(DirectCast(clbCostCenters.Items(i), SharedObjects.ComboObj).ID))
                Next
            End If

        Catch ex As Exception
            ' The full exception text becomes the message that the Load handler shows.
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function


    Private Sub frmBCCCReportOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim erMsg As String = ""
        If Not LoadCostCenters(mClientID, mCCIDs, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        mSelectedCCIDs = New ArrayList()
        For i = 0 To clbCostCenters.Items.Count - 1
            If clbCostCenters.GetItemChecked(i) Then
                Dim SelectedInt = DirectCast(clbCostCenters.Items(i), SharedObjects.ComboObj)
                ' Skips an ID that is already collected, so each ID appears once.
                If Not mSelectedCCIDs.Contains(SelectedInt.ID) Then
                    mSelectedCCIDs.Add(SelectedInt.ID)
                End If

            End If
        Next

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Leaves the property as Nothing after a cancel.
        mSelectedCCIDs = Nothing
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

#Region "Properties"
    Public ReadOnly Property SelectedCCIDs As ArrayList
        Get
            Return mSelectedCCIDs
        End Get
    End Property

    Public ReadOnly Property UseCondensedCurrencyFormatting As Boolean
        Get
            ' Reads the checkbox directly, even when it is hidden.
            Return chkUseCondensedCurrency.Checked
        End Get
    End Property

#End Region
End Class
