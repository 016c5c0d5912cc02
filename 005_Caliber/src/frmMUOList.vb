' Lists every current unit account tied to the same multi-unit owner link as the account passed to
' the constructor, and highlights that account's own row. Load fills the grid once from a single
' query, then hides the group and unit number columns when the data makes them redundant. On the
' first activation only, Activated repeats the selection clearing and column resizing. Cancel
' returns a Cancel dialog result.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Caliber.Base
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpellChecker
Imports AlmeVo
Imports SharedObjects

Public Class frmMUOList
    Inherits XtraForm

    ''' <summary>
    ''' Guards Activated so the selection is cleared and columns resized only the first time the
    ''' form is activated, not each time it regains focus.
    ''' </summary>
    Private bIsFirst As Boolean = True
    ''' <summary>
    ''' Drives the owner lookup in the query and decides which row gets the Khaki highlight.
    ''' </summary>
    Private UnitAccountID As Integer

    Public Sub New(uaID As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        ' Add any initialization after the InitializeComponent() call.
        UnitAccountID = uaID

    End Sub
    Private Sub frmMUOList_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If bIsFirst = True Then
            bIsFirst = False
            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()
        End If
    End Sub
    Private Sub frmMUOList_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadUnits()
    End Sub
    Private Sub LoadUnits()
        Dim DS As New DataSet
        Dim strError As String = ""
        Dim bIsMultiGroup As Boolean = False
        Dim sCurrentGroupName As String = ""
        Dim bHasUnits As Boolean = False
        Dim sSQL As String = ""
        ' Rows are cleared first, so on a failed query the grid stays empty.
        dgMain.Rows.Clear()

        'Add rows to datagrid
        sSQL = "SELECT ua.UnitAccountID, g.GroupName, ua.AccountNumber, u.Address1 + CASE WHEN ISNULL(u.Address2, '') <> '' THEN ', ' + u.Address2 ELSE '' END AS Address, u.UnitNumber " & _
                "FROM UnitAccounts ua " & _
                    "INNER JOIN Units u ON ua.UnitID = u.UnitID " & _
                    "INNER JOIN Groups g ON u.GroupID = g.GroupID " & _
                    "INNER JOIN LinkMultiUnitOwnerToUnitAccount l ON ua.UnitAccountID = l.UnitAccountID " & _
                 "WHERE g.IsDeleted = 0 AND u.IsDeleted = 0 AND ua.IsDeleted = 0 AND ua.IsCurrent = 1 AND l.MUOID = (SELECT MUOID FROM LinkMultiUnitOwnerToUnitAccount WHERE UnitAccountID = " & iNull(UnitAccountID, 1, True) & ") " & _
                 "ORDER BY g.GroupName, ua.AccountNumber, u.Address1, " & _
                    "u.UnitNumber"
        ' The subquery finds the MUOID linked to UnitAccountID. The outer query returns all
        ' non-deleted, current accounts sharing that MUOID, including the given one. With no link,
        ' it returns no rows.
        If Globals.DT.SelectFill(sSQL, "U", DS, strError) Then
            For Each row As DataRow In DS.Tables("U").Rows
                Dim dgRow As New DataGridViewRow
                ' The first row's group becomes the reference. Any later row with a different name
                ' sets bIsMultiGroup; for example, groups A, A, B give True.
                If sCurrentGroupName = "" Then
                    sCurrentGroupName = sNull(row("GroupName"), 0, True)
                Else
                    If sCurrentGroupName <> sNull(row("GroupName"), 0, True) Then
                        bIsMultiGroup = True
                    End If
                End If

                ' One non-empty unit number is enough to show the column for all rows.
                If sNull(row("UnitNumber"), 0, True) <> "" Then
                    bHasUnits = True
                End If

                'Set background color of current unit row
                If iNull(row("UnitAccountID"), 0, True) = UnitAccountID Then
                    dgRow.DefaultCellStyle.BackColor = Color.Khaki
                End If

                dgRow.CreateCells(dgMain,
                            sNull(row("GroupName"), 0, True),
                            sNull(row("AccountNumber"), 0, True),
                            sNull(row("Address"), 0, True),
                            sNull(row("UnitNumber"), 0, True))

                dgMain.Rows.Add(dgRow)
            Next

            colGroup.Visible = bIsMultiGroup
            colUnitNumber.Visible = bHasUnits

            ' Fill goes to the last visible column so the grid spans its full width.
            If colUnitNumber.Visible = True Then
                colUnitNumber.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Else
                colAddress.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End If

            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()
        Else
            XtraMessageBox.Show(strError, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Setting DialogResult on a modal form closes it.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmMUOList_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
