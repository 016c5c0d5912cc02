' Lists the current client's vendors in a checklist, pre-checks those already assigned, and
' refuses to uncheck any vendor that already has an invoice for the client. On load, LoadVendors
' fills the list from one stored procedure and the set of invoiced vendor IDs from a second. The
' check-all box and single-item checks both ask AmIAllowedToUncheck before an uncheck takes
' effect. mCheckingAll lets a bulk change bypass the per-item handler, so a bulk uncheck gives one
' warning instead of one per item. Save and Close only set the dialog result to OK or Cancel.
Imports AlmeVo
Imports Common_Objects
Imports SharedObjects
Imports System.Linq
Public Class frmSelectVendors

    ''' <summary>
    ''' Vendor IDs with invoices for the current client, filled by LoadVendors and read by
    ''' AmIAllowedToUncheck; while it is empty every uncheck is allowed.
    ''' </summary>
    Private mVendorsWithClientInvoices As New List(Of Integer)
    ''' <summary>
    ''' True only while CheckUncheck runs, so ItemChecking skips its own test and message.
    ''' </summary>
    Private mCheckingAll As Boolean = False

    Public Sub New(ByVal txt As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Favicon
        Me.Text = txt
    End Sub
    Private Sub LoadVendors()
        Dim ds As New DataSet
        Dim sErrorMessage As String = ""
        Dim sSQL As String = ""

        Me.clstVendors.Items.Clear()

        sSQL = "EXEC LoadVendorsForClientWithAssignment " & xNullFunctions.iNull(gCore.CurrentClient.ClientID, 1, True)
        If DT.SelectFill(sSQL, "V", ds, sErrorMessage) Then
            For Each dr As DataRow In ds.Tables("V").Rows

                Dim li As New ListItem
                li.Value = xNullFunctions.iNull(dr.Item("VendorID"), 0, True)
                li.Text = xNullFunctions.sNull(dr.Item("Name"), 0, True)
                ' Tag holds the Assigned flag, which also becomes the item's initial checked state
                ' when it is added.
                li.Tag = xNullFunctions.bNull(dr.Item("Assigned"), 0, True)

                clstVendors.Items.Add(li, CBool(li.Tag))
            Next
        End If

        ' A fresh DataSet keeps the second "V" table from colliding with the one already filled
        ' above.
        ds = New DataSet
        sSQL = "EXEC LoadVendorsForClientWithInvoices " & xNullFunctions.iNull(gCore.CurrentClient.ClientID, 1, True)
        If DT.SelectFill(sSQL, "V", ds, sErrorMessage) Then
            mVendorsWithClientInvoices = New List(Of Integer)
            For Each dr As DataRow In ds.Tables("V").Rows
                Dim v As Integer = xNullFunctions.iNull(dr.Item("VendorID"), 0, True)
                mVendorsWithClientInvoices.Add(v)
            Next dr

        Else
            ' Only a failure of the invoice query warns and disables the list and check-all box; a
            ' failure of the first query leaves the list empty without a message.
            MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, gBrandName)
            clstVendors.Enabled = False
            chkCheckUncheckAll.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' When unchecking, invoiced vendors stay checked and one warning follows the loop; checking
    ''' sets every item. With three vendors and one invoiced, unchecking all clears two and warns
    ''' once.
    ''' </summary>
    Private Sub CheckUncheck(ByVal bCheck As Boolean)
        mCheckingAll = True
        Dim bIssuePresent As Boolean = False
        If clstVendors.Items.Count > 0 Then
            For i As Integer = 0 To clstVendors.Items.Count - 1
                If bCheck = False Then
                    If AmIAllowedToUncheck(clstVendors.Items(i)) = False Then
                        bIssuePresent = True
                    Else
                        clstVendors.SetItemChecked(i, bCheck)
                    End If
                Else
                    clstVendors.SetItemChecked(i, bCheck)
                End If
            Next i
            If bIssuePresent Then
                MsgBox("Some vendors have an existing invoice for this client, they cannot be unassigned.", MsgBoxStyle.Exclamation, gBrandName)
            End If
        End If
        ' Reset so later single-item clicks go through the per-item test again.
        mCheckingAll = False

    End Sub
    ''' <summary>
    ''' Returns False when the ID is in the invoiced set and also when converting Value to Integer
    ''' throws, so an unreadable value is treated as locked.
    ''' </summary>
    Private Function AmIAllowedToUncheck(ByRef li As ListItem) As Boolean
        Try
            If mVendorsWithClientInvoices.Contains(CInt(li.Value)) Then
                Return False
            End If
        Catch ex As Exception
            ex.ToString()
            Return False
        End Try
        Return True
    End Function

    Private Sub frmSelectVendors_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadVendors()
    End Sub

    Private Sub frmSelectVendors_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub chkCheckUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckUncheckAll.CheckedChanged
        CheckUncheck(chkCheckUncheckAll.Checked)
    End Sub

    Private Sub clstVendors_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clstVendors.SelectedIndexChanged

    End Sub

    Private Sub clstVendors_ItemChecking(sender As Object, e As DevExpress.XtraEditors.Controls.ItemCheckingEventArgs) Handles clstVendors.ItemChecking
        Dim bIssuePresent As Boolean = False
        If mCheckingAll = False Then
            If CBool(e.NewValue) = False Then
                If AmIAllowedToUncheck(clstVendors.Items(e.Index)) = False Then
                    ' Restoring the old value cancels the uncheck before the list applies it.
                    e.NewValue = e.OldValue
                    bIssuePresent = True
                End If
            End If
            If bIssuePresent Then
                MsgBox("This vendor has an existing invoice for this client, it cannot be unassigned.", MsgBoxStyle.Exclamation, gBrandName)
            End If
        End If
    End Sub
End Class
