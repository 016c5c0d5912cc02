' Lets the user pick vendors in a checkbox grid and saves their data as an XML file. On load, the
' grid is filled from the LoadVendors procedure, and each row keeps its Vendor object in its Tag.
' Clicking the first column header sets every checkbox at once. On Select, the VendorIDs of the
' checked rows become a filter that is passed to LoadVendorsForXML. The three result tables are
' renamed, keyed and linked, so contacts and activities sit under each vendor in the XML. The form
' reports the outcome through DialogResult.
Imports DevExpress.XtraEditors
Imports APClasses
Imports AlmeVo

Public Class frmSelectVendors
    Inherits XtraForm

    ''' <summary>
    ''' The value the next header click writes to every checkbox. It starts False because rows are
    ''' loaded checked, so the first click unchecks them all.
    ''' </summary>
    Dim bSelect As Boolean = False
    ''' <summary>
    ''' Makes the selection clearing and column sizing in Activated run only the first time the form
    ''' is activated.
    ''' </summary>
    Dim bIsFirst As Boolean = True

#Region " Form Events "

    Private Sub frmSelectVendors_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        If bIsFirst Then
            bIsFirst = False
            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()
        End If
    End Sub

    Private Sub frmSelectVendors_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The header text and tooltip set here must agree with the initial bSelect value, because
        ' the header click handler swaps them in step with that flag.
        dgMain.Columns(0).HeaderCell.Style.Font = New Font("Wingdings 2", 10, FontStyle.Regular)
        dgMain.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgMain.Columns(0).HeaderText = "£"
        dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
        LoadVendors()
    End Sub

    Private Sub LoadVendors()
        Dim ds1 As New DataSet
        Dim sWhereClause As String = "", sSQL As String = ""
        sSQL = "EXEC LoadVendors"
        If Globals.DT.SelectFill(sSQL, "V", ds1, sWhereClause) Then
            With ds1.Tables("V")
                For Each dr1 As DataRow In .Rows
                    Dim r1 As New DataGridViewRow
                    ' The row's Tag keeps the whole Vendor object, and btnSelect_Click later reads
                    ' VendorID back from it.
                    Dim dv1 As New Vendor(dr1, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                    r1.Tag = dv1
                    ' The first value, True, fills the checkbox column, so every vendor starts out
                    ' checked.
                    r1.CreateCells(dgMain, True, dv1.CompanyName, dv1.Location)
                    dgMain.Rows.Add(r1)
                Next
            End With
            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()
        End If
    End Sub

    Private Sub dgMain_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick
        ' Only the checkbox column responds; clicks on other headers do nothing.
        If e.ColumnIndex = 0 Then
            dgMain.ClearSelection()
            ' Ends any edit in progress so the value written below is not overwritten by a cell
            ' edit that is still pending.
            dgMain.EndEdit()
            For Each r1 As DataGridViewRow In dgMain.Rows
                r1.Cells(0).Value = bSelect
            Next
            ' Example: the first click writes False to all rows and flips the flag to True, so the
            ' second click checks them all.
            bSelect = Not bSelect
            If bSelect Then
                dgMain.Columns(0).HeaderText = "R"
                dgMain.Columns(0).HeaderCell.ToolTipText = "Check All"
            Else
                dgMain.Columns(0).HeaderText = "£"
                dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
            End If
            Exit Sub
        End If
    End Sub

    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelect.Click
        Dim ds1 As New DataSet
        Dim sErr As String = "", sWhereClause As String = "", sXML As String = ""
        Dim bAllFalse As Boolean = True

        For Each r1 As DataGridViewRow In dgMain.Rows
            ' Looks for at least one checked row, and stops at the first one it finds.
            If Not xNullFunctions.bNull(r1.Cells(0).Value, 0, True) Then
                bAllFalse = False
                Exit For
            End If
        Next

        If Not bAllFalse Then
            For Each r1 As DataGridViewRow In dgMain.Rows
                If xNullFunctions.bNull(r1.Cells(0).Value, 0, True) Then
                    If sWhereClause = "" Then
                        sWhereClause = " AND (v.VendorID = " & xNullFunctions.iNull(DirectCast(r1.Tag, Vendor).VendorID, 1, True)
                    Else
                        sWhereClause &= " OR v.VendorID = " & xNullFunctions.iNull(DirectCast(r1.Tag, Vendor).VendorID, 1, True)
                    End If
                End If
            Next
        Else
            ' With nothing checked, the filter becomes " AND (1 = 1)" once closed below, so all vendors
            ' are exported.
            sWhereClause = " AND (1 = 1"
        End If

        If sWhereClause <> "" Then
            sWhereClause &= ")"
            Dim Params(0) As OleDb.OleDbParameter
            Dim i As Integer = 0

            ' The filter goes to the stored procedure as a long text parameter named @wc.
            Params(i) = BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, sWhereClause, "@wc", ParameterDirection.Input, 0)
            Dim sSh As String = "EXEC LoadVendorsForXML " & xNullFunctions.sNull(sWhereClause, 1, True)
            If Globals.DT.ExecuteSPFill("LoadVendorsForXML", Params, "V", ds1, sErr) _
                AndAlso ds1.Tables("V") IsNot Nothing AndAlso ds1.Tables("V1") IsNot Nothing Then
                ' Renaming the tables sets the element names used in the XML.
                ds1.Tables("V").TableName = "Vendor"
                ds1.Tables("V1").TableName = "VendorContact"
                ds1.Tables("V2").TableName = "VendorActivities"
                ds1.AcceptChanges()
                ' Activities are keyed on VendorID plus VendorTypeID, so a vendor can have one
                ' activity row per type.
                ds1.Tables("Vendor").PrimaryKey = New DataColumn() {ds1.Tables("Vendor").Columns("VendorID")}
                ds1.Tables("VendorContact").PrimaryKey = New DataColumn() {ds1.Tables("VendorContact").Columns("VContactID")}
                ds1.Tables("VendorActivities").PrimaryKey = New DataColumn() {ds1.Tables("VendorActivities").Columns("VendorID"), ds1.Tables("VendorActivities").Columns("VendorTypeID")}
                Dim dr1 As DataRelation
                Dim d2 As DataColumn, d3 As DataColumn
                d2 = ds1.Tables("Vendor").Columns("VendorID")
                d3 = ds1.Tables("VendorContact").Columns("VendorID")
                ' With Nested set, each vendor's contact rows are written as child elements inside
                ' that vendor's element. If adding a relation fails, the export goes on without
                ' that nesting.
                dr1 = New DataRelation("VendorContactParent", d2, d3)
                Try
                    dr1.Nested = True
                    ds1.Relations.Add(dr1)
                    ds1.AcceptChanges()
                Catch ex As Exception
                End Try
                d3 = ds1.Tables("VendorActivities").Columns("VendorID")
                dr1 = New DataRelation("VendorActivityParent", d2, d3)
                Try
                    dr1.Nested = True
                    ds1.Relations.Add(dr1)
                    ds1.AcceptChanges()
                Catch ex As Exception
                End Try
            Else
                MsgBox("An error occurred while downloading vendor information." & IIf(sErr <> "", "  The error message was:  " & sErr, ""), MsgBoxStyle.Exclamation, "Vendor Download Error")
                Exit Sub
            End If
            If ds1 IsNot Nothing Then
                sXML = Functions.DatasetXML(ds1).InnerXml
            Else
                MsgBox("An error occurred while generating the XML document." & IIf(sErr <> "", "  The error message was:  " & sErr, ""), MsgBoxStyle.Exclamation, "Vendor XML Error")
                Exit Sub
            End If

            If sXML <> "" Then
                If sfd1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    ' FileMode.Create replaces any file that already exists at the chosen path.
                    Dim fs As New IO.FileStream(sfd1.FileName, IO.FileMode.Create)
                    Dim sr As New IO.StreamWriter(fs)
                    sr.Write(sXML)
                    sr.Flush()
                    fs.Flush()
                    fs.Close()
                    ' Setting DialogResult to OK closes the form only after the file has been
                    ' written. If the user cancels the save dialog, the form stays open.
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                End If
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' Setting DialogResult to Cancel closes the form without exporting anything.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmSelectVendors_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        ' Redraws the gradient background across the client area on every paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

#End Region

End Class
