' Collects the options for a vendor report in a modal dialog: which vendors to include (all, one
' client's, or one activity type's), how to group them, and which columns to show in what order.
' On load, the column checklist is rebuilt from a per-user settings file, and the client and
' activity-type combo boxes are filled from stored procedures. Clicking Next validates the choice,
' builds ReportTitle, writes the column order and check states back to the file, fills
' DisplayedColumns and closes with OK. The two public fields carry the result out of the form. The
' settings file holds one serialized string, which is read back through a binder that admits only
' String.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public Class frmVendorReportOptions
    ''' <summary>
    ''' Pipe-separated names of the checked columns in list order, built by SaveSettings; for
    ''' example "City|Phone".
    ''' </summary>
    Public DisplayedColumns As String = ""
    Public ReportTitle As String = "Vendor List"
    ''' <summary>
    ''' The 19 column names the report offers; LoadSettings uses it to append any column the saved
    ''' file does not mention.
    ''' </summary>
    Private fullColumnList As List(Of String)

    Private Sub frmVendorReportOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        fullColumnList = New List(Of String)

        fullColumnList.AddRange({"CompanyName - Location", "CompanyName", "dba Name", "Location", "Address1",
                "Address2", "City", "State", "County", "ZipCode", "Country", "Phone",
                "Fax", "Email", "PrimaryContact", "ContactPhone", "ContactFax", "ContactEmail",
                "Insurance"})

        ' Must come after fullColumnList is filled, because LoadSettings copies that list.
        LoadSettings()

        LoadClients()
        LoadActivityTypes()
        cboGroupBy.SelectedIndex = 2
    End Sub

    Private Sub LoadClients()
        Dim ds As New DataSet
        Dim errMsg As String = ""
        Dim sSQL As String = ""

        cboClients.Items.Clear()

        ' The current user's RefID is appended as the procedure argument, so only clients assigned
        ' to that user come back.
        sSQL = "EXEC LoadAssignedClients " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
        If DT.SelectFill(sSQL, "Clients", ds, errMsg) Then
            For Each dr As DataRow In ds.Tables("Clients").Rows
                ' Rows flagged Inactive are left out of the combo box.
                If Not AlmeVo.xNullFunctions.bNull(dr("Inactive"), 0, True) Then
                    Dim li = New Common_Objects.ListItem(AlmeVo.xNullFunctions.sNull(dr("ClientName"), 0, True),
                                          AlmeVo.xNullFunctions.sNull(dr("ClientID"), 0, True))
                    ' The whole row stays on the item so later code can reach columns beyond name
                    ' and ID.
                    li.Tag = dr
                    cboClients.Items.Add(li)
                End If
            Next
        End If
    End Sub

    Private Sub LoadActivityTypes()
        Dim ds As New DataSet
        Dim errMsg As String = ""
        Dim sSQL As String = ""

        cboActivityTypes.Items.Clear()

        sSQL = "EXEC LoadVendorActivityTypes"
        If DT.SelectFill(sSQL, "AT", ds, errMsg) Then
            For Each dr As DataRow In ds.Tables("AT").Rows
                Dim li = New Common_Objects.ListItem(AlmeVo.xNullFunctions.sNull(dr("VendorType"), 0, True),
                                      AlmeVo.xNullFunctions.sNull(dr("VendorTypeID"), 0, True))
                ' As with clients, the source row rides along in Tag; no rows are filtered here.
                li.Tag = dr
                cboActivityTypes.Items.Add(li)

            Next
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Order matters: the title and the saved columns are produced only after validation passes,
    ''' and setting DialogResult closes the modal dialog.
    ''' </summary>
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        If IsValidated() Then
            ComputeReportTitle()
            SaveSettings()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Function IsValidated() As Boolean
        ' A selection is required only for the radio option that uses it; the master option needs
        ' none.
        If rSelected.Checked And cboClients.SelectedItem Is Nothing Then
            MsgBox("You must first select a Client.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            cboClients.Focus()
            Return False
        ElseIf rActivityType.Checked And cboActivityTypes.SelectedItem Is Nothing Then
            MsgBox("You must first select an Activity Type.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            cboActivityTypes.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub rSelected_CheckedChanged(sender As Object, e As EventArgs) Handles rSelected.CheckedChanged
        cboClients.Enabled = rSelected.Checked
    End Sub

    Private Sub LoadSettings()
        Dim tempList As List(Of String)

        ' Working copy, so removing saved names below leaves fullColumnList intact.
        tempList = fullColumnList.ToList

        If File.Exists(gUserSettingsPath & "vroptions.bin") Then
            ' Open a file stream in read-only mode from the path specified above 
            Dim fInStream As FileStream = New FileStream(gUserSettingsPath & "vroptions.bin", FileMode.Open)

            ' create a binary formatter object for deserialization (recreation of original object in memory)
            ' that accepts nothing but a string
            Dim bformatter As New BinaryFormatter()
            ' Deserialize calls BindToType for each type in the stream, and anything other than
            ' String makes it throw.
            bformatter.Binder = New StringOnlyBinder()
            Dim sFormat As String

            ' Now read (deserialize) the object from the location specified in the stream 
            ' NOTE: when deserializing, you must cast the retrieved object to its correct type
            sFormat = ""
            sFormat = CType(bformatter.Deserialize(fInStream), String)

            ' Close the read stream 
            fInStream.Close()

            ' An empty string, like a missing file, leaves the checklist as it already was.
            If sFormat <> "" Then
                'must be control name rather than report control caption
                clstColumns.Items.Clear()
                Dim spCols As String = sFormat
                ' A saved value such as "City,True|State,False" yields City checked at index 0 and
                ' State unchecked at index 1.
                Dim alCols As String() = spCols.Split("|")
                For i = 0 To alCols.Length - 1
                    Dim sbCols() As String
                    Dim sName As String
                    sbCols = alCols(i).Split(",")
                    sName = sbCols(0)

                    ' Removing a name not in the list does nothing, but that name is still added
                    ' to the checklist.
                    tempList.Remove(sName)
                    clstColumns.Items.Add(sName)
                    ' Index i matches the new item because the list was cleared and items are
                    ' added in file order.
                    clstColumns.SetItemChecked(i, CBool(sbCols(1)))
                Next

                ' Columns not in the file go to the end, unchecked; with the two-entry example
                ' above, 17 are appended.
                For Each item In tempList
                    clstColumns.Items.Add(item, False)
                Next

            End If
        End If
    End Sub

    Private Sub SaveSettings()
        ' Create the file stream (overwrite file each time)
        Dim fStream As FileStream = New FileStream(gUserSettingsPath & "vroptions.bin", FileMode.Create)

        ' create a new binary formatter object for serialization 
        Dim bformatter As New BinaryFormatter()

        Dim tstr As String, sFormat As String

        'must be control name rather than report control caption
        sFormat = ""
        ' Every item is written with its check state so that the next load restores the full
        ' order. For City checked, State unchecked and Phone checked, sFormat becomes
        ' "City,True|State,False|Phone,True" and DisplayedColumns gets "City|Phone".
        For i As Integer = 0 To clstColumns.Items.Count - 1
            'save all items even unchecked ones to save index
            If sFormat = "" Then
                tstr = clstColumns.Items(i).ToString & "," & clstColumns.GetItemChecked(i).ToString
                sFormat = tstr
            Else
                tstr = "|" & clstColumns.Items(i).ToString & "," & clstColumns.GetItemChecked(i).ToString
                sFormat = sFormat & tstr
            End If

            ' Only checked items reach DisplayedColumns, in their current list order.
            If clstColumns.GetItemChecked(i) Then
                If DisplayedColumns = "" Then
                    DisplayedColumns = clstColumns.Items(i).ToString
                Else
                    DisplayedColumns &= "|" & clstColumns.Items(i).ToString
                End If
            End If
        Next

        ' serialize the settings string as a binary stream 
        bformatter.Serialize(fStream, sFormat)

        ' close the file stream 
        fStream.Close()
    End Sub

    Private Sub clstColumns_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clstColumns.SelectedIndexChanged
        ' Up is enabled only below the top item, and Down only above the bottom one.
        btnUp.Enabled = clstColumns.SelectedIndex > 0
        btnDown.Enabled = clstColumns.SelectedIndex < (clstColumns.Items.Count - 1)
    End Sub

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        Dim curSel As Integer = clstColumns.SelectedIndex
        Dim curChk As Boolean = clstColumns.GetItemChecked(curSel)
        Dim curItem As String = clstColumns.Items(curSel).ToString

        ' Inserting re-adds the item unchecked, so its saved check state is restored; setting
        ' SelectedIndex raises SelectedIndexChanged, which refreshes the Up and Down buttons.
        ' Moving index 3 up places it at index 2.
        clstColumns.Items.RemoveAt(curSel)
        clstColumns.Items.Insert(curSel - 1, curItem)
        clstColumns.SetItemChecked(curSel - 1, curChk)
        clstColumns.SelectedIndex = curSel - 1
    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        Dim curSel As Integer = clstColumns.SelectedIndex
        Dim curChk As Boolean = clstColumns.GetItemChecked(curSel)
        Dim curItem As String = clstColumns.Items(curSel).ToString

        clstColumns.Items.RemoveAt(curSel)
        ' Mirror of btnUp_Click: the item at index 3 moves to index 4, keeping its check state and
        ' selection.
        clstColumns.Items.Insert(curSel + 1, curItem)
        clstColumns.SetItemChecked(curSel + 1, curChk)
        clstColumns.SelectedIndex = curSel + 1
    End Sub


    Private Sub rActivityType_CheckedChanged(sender As Object, e As EventArgs) Handles rActivityType.CheckedChanged
        cboActivityTypes.Enabled = rActivityType.Checked
    End Sub

    ''' <summary>
    ''' The title comes from the chosen radio option, then grows with the grouping. Choosing one
    ''' client named X grouped by "Activity Type" gives "Vendor Report - X&lt;br /&gt;by Activity
    ''' Type".
    ''' </summary>
    Private Sub ComputeReportTitle()
        If rMaster.Checked Then
            ReportTitle = "Master Vendor Report"
        ElseIf rSelected.Checked Then
            If cboClients.SelectedItem IsNot Nothing Then
                ReportTitle = "Vendor Report - " & DirectCast(cboClients.SelectedItem, Common_Objects.ListItem).Text
            Else
                ReportTitle = "Client Vendor Report"
            End If
        ElseIf rActivityType.Checked Then
            If cboActivityTypes.SelectedItem IsNot Nothing Then
                ReportTitle = "Vendor Report - " & DirectCast(cboActivityTypes.SelectedItem, Common_Objects.ListItem).Text
            Else
                ReportTitle = "Activity Type Vendor Report"
            End If
        End If

        ' The "<br />" tag splits the title over two lines when it is shown as HTML; any other
        ' grouping adds nothing.
        If cboGroupBy.SelectedItem = "Client Assignment" Then
            ReportTitle &= "<br />by Client Assignment"
        ElseIf cboGroupBy.SelectedItem = "Activity Type" Then
            ReportTitle &= "<br />by Activity Type"
        End If
    End Sub

    Private Sub btnClearSettings_Click(sender As Object, e As EventArgs) Handles btnClearSettings.Click
        'Delete user settings if it exists
        If File.Exists(gUserSettingsPath & "vroptions.bin") Then
            ' Errors from the delete are swallowed so that the form resets either way.
            Try
                File.Delete(gUserSettingsPath & "vroptions.bin")
            Catch ex As Exception
            End Try
        End If

        Me.rMaster.Checked = True
        Me.cboClients.SelectedIndex = -1
        Me.cboActivityTypes.SelectedIndex = -1
        Me.cboGroupBy.SelectedIndex = 2

        clstColumns.Items.Clear()

        ' Restores all 19 columns in their default order, unchecked, without going through
        ' fullColumnList.
        clstColumns.Items.AddRange({"CompanyName - Location", "CompanyName", "dba Name", "Location", "Address1",
                        "Address2", "City", "State", "County", "ZipCode", "Country", "Phone",
                        "Fax", "Email", "PrimaryContact", "ContactPhone", "ContactFax", "ContactEmail",
                        "Insurance"})
    End Sub

    Private Sub frmVendorReportOptions_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Redraws the gradient over the whole client area on every paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private NotInheritable Class StringOnlyBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Returns the String type only for "System.String" and throws SerializationException for
        ''' any other type name, so Deserialize in LoadSettings fails instead of building other
        ''' objects.
        ''' </summary>
        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            If typeName = GetType(String).FullName Then Return GetType(String)
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type in settings file.")
        End Function
    End Class

End Class
