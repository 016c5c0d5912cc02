' Builds a checklist of unit accounts for a coupon run and writes the user's choices back into the
' caller's dataset. The constructor lists CD rows whose billing record is in the given IDs, one
' entry per account number, and copies every other CD row into an added CDClone table. Saving adds
' an Include column to CD and sets it True on each row that shares a UnitAccountID with a checked
' entry. After OK, the caller reads the same dataset through ResultDataset.
Imports ThemeTools
Imports SharedObjects
Imports AlmeVo

Public Class frmUnitSelector
    Private mDS As DataSet
    Private mBRID As Integer = 0
    Sub New(ByVal ds As DataSet, ByVal iBRIDs As ArrayList, ByVal mIncludeACH As Boolean)
        InitializeComponent()
        Me.Icon = Globals.Favicon
        mDS = ds
        ' Clone copies only the schema, so CDClone starts empty and is filled with the rows for
        ' billing records outside iBRIDs.
        Dim dt As DataTable = mDS.Tables("CD").Clone
        dt.TableName = "CDClone"
        mDS.Tables.Add(dt)
        Label1.Text = "Checked Units will be Included in Coupon Run."
        Dim mAdded As New ArrayList
        For Each dr As DataRow In ds.Tables("CD").Select("", "AccountNumber")
            If iBRIDs.Contains(xNullFunctions.iNull(dr.Item("BillingRecordID"), 0, True)) Then
                Dim mskip As Boolean = False
                ' When ACH is excluded, any unit with a matching row in ACH is left off the list
                ' entirely.
                If mIncludeACH = False Then
                    If mDS.Tables("ACH").Select("UnitAccountID = " & xNullFunctions.iNull(dr.Item("UnitAccountID"), 0, True)).Length > 0 Then
                        mskip = True
                    End If
                End If
                If mskip = False Then
                    Dim c As New ComboObj(-1, xNullFunctions.sNull(dr.Item("AccountNumber"), 0, True) & "  " & xNullFunctions.sNull(dr.Item("DisplayName"), 0, True), dr)
                    ' Rows are read in AccountNumber order, so for a repeated account number only
                    ' the first row becomes the entry and its Tag.
                    If mAdded.Contains(xNullFunctions.sNull(dr.Item("AccountNumber"), 0, True)) = False Then
                        clbUnitAccounts.Items.Add(c, True)
                        mAdded.Add(xNullFunctions.sNull(dr.Item("AccountNumber"), 0, True))
                    End If
                End If
            Else
                mDS.Tables("CDClone").Rows.Add(dr.ItemArray)
            End If
        Next
    End Sub
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Rows that match no checked entry keep DBNull in Include, not False.
        mDS.Tables("CD").Columns.Add("Include", GetType(Boolean))
        For Each c As ComboObj In clbUnitAccounts.CheckedItems
            For Each dr As DataRow In mDS.Tables("CD").Select("UnitAccountID = " & xNullFunctions.iNull(CType(c.Tag, DataRow).Item("UnitAccountID"), 0, True))
                dr.Item("Include") = True
            Next
        Next
        Me.DialogResult = DialogResult.OK
    End Sub

    Public ReadOnly Property ResultDataset As DataSet
        Get
            Return mDS
        End Get
    End Property

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
    Private Sub frmUnitSelector_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        clbUnitAccounts.CheckAll()
        chkCheckAll.Checked = True
    End Sub
    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        clbUnitAccounts.UnCheckAll()
        chkUncheckAll.Checked = False
    End Sub
End Class
