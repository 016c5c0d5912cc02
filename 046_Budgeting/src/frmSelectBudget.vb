' Lets a user pick one budget through three cascading combo boxes: client, then year, then budget
' name. The load handler fills the shared DataSet with assigned clients and all budgets, then
' lists each client that has at least one budget. Each combo's selection handler filters the
' cached "Budgets" table in memory and selects the first entry of the next combo, which fires that
' combo's handler in turn. The last handler sets curBudget, which the caller reads once the form
' returns OK. Every handler logs entry, logs and rethrows any exception, and logs its elapsed
' time.
Imports AlmeVo
Imports Common_Objects
Imports SharedObjects
Imports LoggingService

Public Class frmSelectBudget

    ''' <summary>
    ''' Holds the "Clients" and "Budgets" tables filled once on load; the combo handlers only filter
    ''' these cached rows and do not query again.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Set only by the cboNames handler to the Budget stored in the chosen item's Tag, or Nothing
    ''' when no name is selected; the OK button does not change it.
    ''' </summary>
    Public curBudget As Budget
    Dim mUser As Usr
    ''' <summary>
    ''' True only while the client handler swaps a typed string for its matching ListItem, so the
    ''' nested SelectedIndexChanged that this swap raises does nothing.
    ''' </summary>
    Dim mbSelecting As Boolean = False

    Public Sub New(ByVal usr As Usr)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mUser = usr
    End Sub

    Private Sub frmSelectBudget_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sql As String
        Dim clients As ArrayList
        Dim result As String
        Dim li As ListItem
        Dim dr As DataRow
        Dim t As Stopwatch
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        t = Stopwatch.StartNew()

        Try


            sql = ""
            clients = New ArrayList
            result = ""

            cboClients.Items.Clear()
            sql = "EXEC [LoadAllAssignedClients] " & iNull(mUser.RefID, 1)
            If Not Common_Objects.Globals.DT.SelectFill(sql, "Clients", ds, result) Then
                MsgBox(result)
                Exit Sub
            End If
            sql = "EXEC LoadAllBudgets " & iNull(mUser.RefID, 0)
            ' Either load ends the form on failure. The user sees the message in result and the
            ' combos stay empty.
            If Not Common_Objects.Globals.DT.SelectFill(sql, "Budgets", ds, result) Then
                MsgBox(result)
                Exit Sub
            End If

            ' Lists each client once, and only if the client also appears in the assigned
            ' "Clients" table. For example, budgets for client 7 in two years give one entry for
            ' 7, and a budget for client 9, who is missing from "Clients", gives none.
            For Each dr In ds.Tables("Budgets").Rows
                If Not clients.Contains(iNull(dr.Item("ClientID"))) Then
                    If ds.Tables("Clients").Select("ClientID = " & iNull(dr.Item("ClientID"))).Length > 0 Then
                        li = New ListItem()
                        li.Text = sNull(dr.Item("ClientName"))
                        li.Value = iNull(dr.Item("ClientID"))
                        clients.Add(li.Value)
                        Me.cboClients.Items.Add(li)
                    End If
                End If
            Next

            ' Selecting the first client raises cboClients_SelectedIndexChanged, which fills the
            ' years, then the names, and finally sets curBudget.
            If Me.cboClients.Items.Count > 0 Then
                cboClients.SelectedIndex = 0
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), t.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub


    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        Dim t As Stopwatch

        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        t = Stopwatch.StartNew()

        Try
            ' On a modal form, setting DialogResult closes it; curBudget still holds whatever the
            ' name combo last set.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), t.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Dim t As Stopwatch

        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        t = Stopwatch.StartNew()

        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), t.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    Private Sub cboClients_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboClients.SelectedIndexChanged
        Dim years As ArrayList
        Dim itm As ListItem
        Dim li As ListItem
        Dim drows() As DataRow
        Dim i As Integer
        Dim dr As DataRow

        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim t As Stopwatch = Stopwatch.StartNew()

        Try


            If Not mbSelecting Then
                If cboClients.SelectedItem IsNot Nothing Then
                    years = New ArrayList

                    cboYears.Items.Clear()

                    ' A string in SelectedItem is matched by text against the listed ListItems,
                    ' and the first match is selected in its place, so the cast below gets a
                    ' ListItem.
                    If TypeOf cboClients.SelectedItem Is String Then
                        For Each li In cboClients.Items
                            If li.Text = cboClients.SelectedItem.ToString() Then
                                mbSelecting = True
                                cboClients.SelectedItem = li
                                mbSelecting = False
                            End If
                        Next
                    End If

                    If cboClients.SelectedItem IsNot Nothing Then
                        ' Rows come newest year first, so the first year in the list and the one
                        ' selected by default is the latest.
                        drows = ds.Tables("Budgets").Select("ClientID = " & iNull(CType(cboClients.SelectedItem, ListItem).Value), "Year DESC")
                        For i = 0 To drows.Length - 1
                            dr = drows(i)

                            ' Each year is listed once, and its Value is the BudgetID of the first
                            ' row met. For example, rows 2024/12, 2024/15 and 2023/8 give the
                            ' items 2024 (value 12) and 2023 (value 8).
                            If Not years.Contains(iNull(dr.Item("Year"))) Then
                                itm = New ListItem(iNull(dr.Item("Year")), iNull(dr.Item("BudgetID")))
                                years.Add(iNull(dr.Item("Year")))
                                Me.cboYears.Items.Add(itm)
                            End If
                        Next
                        If Me.cboYears.Items.Count > 0 Then
                            cboYears.SelectedIndex = 0
                        End If
                    End If

                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), t.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub


    Private Sub cboYears_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboYears.SelectedIndexChanged
        Dim drows() As DataRow
        Dim i As Integer
        Dim dr As DataRow
        Dim itm As ListItem

        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim t As Stopwatch = Stopwatch.StartNew()

        Try


            If cboYears.SelectedItem IsNot Nothing Then
                cboNames.Items.Clear()
                ' Matches on the client's ID and on the year item's Text, not on its Value, so
                ' every budget of that year is listed, sorted by name.
                drows = ds.Tables("Budgets").Select("ClientID = " & iNull(CType(cboClients.SelectedItem, ListItem).Value) & " AND Year = " & iNull(CType(cboYears.SelectedItem, ListItem).Text), "Name")
                For i = 0 To drows.Length - 1
                    dr = drows(i)
                    ' A budget with a blank name is shown as "<Year> - Budget", for example "2024
                    ' - Budget". The Tag keeps a Budget built from the row for cboNames to hand
                    ' out.
                    itm = New ListItem(IIf(sNull(dr("Name")) = "", iNull(dr("Year")) & " - Budget", sNull(dr("Name"))), iNull(dr.Item("BudgetID")))
                    itm.Tag = New Budget(dr)
                    cboNames.Items.Add(itm)
                Next
                ' Selecting the first name raises cboNames_SelectedIndexChanged, so curBudget is
                ' set without the user having to pick a name.
                If Me.cboNames.Items.Count > 0 Then
                    cboNames.SelectedIndex = 0
                End If
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), t.ElapsedMilliseconds, "GL.Budgeting")
        End Try


    End Sub

    Private Sub cboNames_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboNames.SelectedIndexChanged
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim t As Stopwatch = Stopwatch.StartNew()

        Try


            If cboNames.SelectedItem IsNot Nothing Then
                ' The Tag set when the names were listed is returned as is, so curBudget is the
                ' same object the combo holds.
                curBudget = CType(cboNames.SelectedItem, ListItem).Tag
            Else
                curBudget = Nothing
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), t.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

End Class
