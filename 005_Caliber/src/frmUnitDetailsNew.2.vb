' Loads and saves the tab contents of the unit details control for the unit held in
' gCore.CurrentUnit. Custom fields, attributes and billing parameters come from stored procedures
' run through DT. Their rows are turned into controls, tree nodes or grid rows. For attributes,
' LoadAttributeData fills dsAttrib, AddNodes builds the category tree from its first table, and
' focusing a node fills the grid from its second table. Each grid edit is written straight back.
' Every method except the property logs its entry and elapsed time, and logs a fault before
' rethrowing.
Imports Common_Objects
Imports System.ComponentModel
Imports System.Math
Imports System.Reflection
Imports System.Data.OleDb
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects
Imports DevExpress.XtraEditors

Partial Public Class frmUnitDetailsNew
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Declarations"

    'Custom Fields tab declarations

    'Billing Parameters tab declarations


#End Region

#Region "Properties"

    ''' <summary>
    ''' Reads the shared current unit on every access, so it always reflects whichever unit gCore
    ''' holds at that moment.
    ''' </summary>
    Public ReadOnly Property UnitObject As Unit
        Get
            Return gCore.CurrentUnit
        End Get
    End Property

#End Region

#Region "Custom Fields Tab"

    ''' <summary>
    ''' Builds the custom field panel from top to bottom, using yLoc as the next free vertical
    ''' position. Each returned row becomes a CFData whose CTL is the input control. The inner Try
    ''' turns any load or layout error into a message box, so the outer Fault and rethrow only see
    ''' exceptions that escape that handler.
    ''' </summary>
    Private Sub LoadCustomFields()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details")
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim sSQL As String = ""
                ' The procedure arguments are the client ID, the unit ID and the Unit object type,
                ' in that order and separated by commas.
                sSQL = "EXEC [LoadRefCustomFieldData] " & xNullFunctions.iNull(gCore.CurrentUnit.ClientID, 1) & "," & xNullFunctions.iNull(gCore.CurrentUnit.UnitID, 1) & "," & xNullFunctions.iNull(Enums.ObjectTypes.Unit, 1)

                Dim ds As New DataSet
                Dim sErrorMessage As String = ""
                ' A failed fill returns before the panel is cleared, so the panel still shows the
                ' fields from the previous load.
                If Not (DT.SelectFill(sSQL, "CCFD", ds, sErrorMessage)) Then
                    MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, "Load Custom Fields")
                    Return
                End If

                ' Load the fields to the data objects array
                mARCFDataObjects = New ArrayList()

                For Each dr As DataRow In ds.Tables("CCFD").Rows
                    Dim mCFD As New CFData(dr, gCore.CurrentUnit.ClientID)
                    mARCFDataObjects.Add(mCFD)
                Next

                ' Add the custom fields to the panel
                DoubleBuffered = True
                ' The panel is moved onto the custom fields tab and emptied so that a reload does
                ' not stack new controls under old ones.
                pnlCFData.Parent = tpCustomFields
                pnlCFData.Controls.Clear()


                ' Labels sit at x = 8, and inputs and checkboxes sit at x = 11. Each field is
                ' followed by a 1-pixel gap. HiddenControlArray collects the placed controls so
                ' that ResumeLayout can be called on them at the end.
                Dim yLoc As Integer = 6
                Dim iSpace As Integer = 1
                Dim ctlIndent As Integer = 8
                Dim chkIndent As Integer = 11
                Dim HiddenControlArray As ArrayList = New ArrayList()

                If (mARCFDataObjects.Count > 0) Then
                    For i As Integer = 0 To mARCFDataObjects.Count - 1
                        Dim oCFD As CFData
                        oCFD = CType(mARCFDataObjects(i), CFData)

                        ' A Boolean field needs no label because the checkbox text carries the
                        ' field name. It advances yLoc by its own height plus 2.
                        Select Case oCFD.DataType
                            Case Enums.CustomFieldTypes.Boolean
                                CType(oCFD.CTL, ControlsLib.TGCheckBox).Text = oCFD.FieldName
                                CType(oCFD.CTL, ControlsLib.TGCheckBox).AutoSize = True
                                oCFD.CTL.Location = New Point(chkIndent, yLoc)
                                pnlCFData.Controls.Add(oCFD.CTL)
                                yLoc = yLoc + oCFD.CTL.Height + 2
                                oCFD.CTL.BackColor = Color.Transparent
                                HiddenControlArray.Add(oCFD.CTL)
                            Case Else
                                'Create labels and add controls
                                Dim lbl As New Label
                                lbl.Text = oCFD.FieldName + ":"
                                lbl.AutoSize = True
                                lbl.Location = New Point(ctlIndent, yLoc)
                                ' Example: with yLoc = 6 and a label 13 pixels high, the label
                                ' bottom is 19. The input is placed at y = 20, and a 20-pixel
                                ' input then brings yLoc to 40 before the 1-pixel gap.
                                yLoc = lbl.Bottom + 1

                                'Set the background color to avoid flashing
                                lbl.BackColor = Color.Transparent
                                lbl.SuspendLayout()
                                pnlCFData.Controls.Add(lbl)
                                oCFD.CTL.Location = New Point(chkIndent, lbl.Bottom + 1)
                                oCFD.CTL.SuspendLayout()

                                'Set the CTL width
                                Select Case oCFD.DataType
                                    Case Enums.CustomFieldTypes.Int
                                        oCFD.CTL.Width = 140
                                    Case Enums.CustomFieldTypes.Dec
                                        ' Dec and Money take half the usable width less one
                                        ' indent. For a 300-pixel panel that is (300 − 16) / 2 − 8
                                        ' = 134. The division gives a Double that is rounded on
                                        ' assignment, so a 301-pixel panel gives 134.5, which
                                        ' rounds to 134.
                                        oCFD.CTL.Width = ((pnlCFData.Width - (chkIndent * 2)) / 2) - chkIndent
                                    Case Enums.CustomFieldTypes.Money
                                        oCFD.CTL.Width = ((pnlCFData.Width - (chkIndent * 2)) / 2) - chkIndent
                                    Case Enums.CustomFieldTypes.Str
                                        ' Only Str fields span the full width between the indents
                                        ' and are anchored on both sides, so they stretch with the
                                        ' panel. Int fields are fixed at 140, and other types keep
                                        ' the width CFData gave them.
                                        oCFD.CTL.Width = pnlCFData.Width - (chkIndent * 2)
                                        oCFD.CTL.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
                                End Select

                                'Add the custom field Ctl to the panel
                                pnlCFData.Controls.Add(oCFD.CTL)

                                'Set the background color to avoid flashing
                                Try
                                    ' Some controls reject a transparent background with an
                                    ' exception. The empty Catch lets the field still appear with
                                    ' its default color.
                                    oCFD.CTL.BackColor = Color.Transparent
                                Catch ex As Exception
                                End Try
                                yLoc = yLoc + oCFD.CTL.Height

                                HiddenControlArray.Add(lbl)
                                HiddenControlArray.Add(oCFD.CTL)
                        End Select
                        ' The gap is added after every field, whether it is a checkbox or a
                        ' labelled input.
                        yLoc += iSpace
                    Next

                    ' The Save button is only shown when at least one custom field exists.
                    btnSaveCF.Visible = True

                Else
                    'Add a no data text
                    Dim lbl As New Label
                    lbl.Text = "No custom fields have been assigned to this unit."
                    lbl.AutoSize = True
                    lbl.Location = New Point(ctlIndent, yLoc)
                    yLoc = lbl.Bottom + 1

                    'Set the background color to avoid flashing
                    lbl.BackColor = Color.Transparent
                    lbl.SuspendLayout()
                    pnlCFData.Controls.Add(lbl)

                    HiddenControlArray.Add(lbl)

                    'Set the width
                    pnlCFData.Width = lbl.Width + 10


                    btnSaveCF.Visible = False
                End If

                ' The panel height is set to the final yLoc, so it is exactly as tall as the
                ' stacked controls.
                pnlCFData.Height = yLoc
                For Each ctl As Control In HiddenControlArray
                    ctl.ResumeLayout()
                Next

            Catch ex As Exception
                MsgBox("Error loading custom fields." & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

#End Region

#Region "Attributes Tab"

    ''' <summary>
    ''' Refills dsAttrib with two tables. Table 0 holds categories, linked by ParentID and
    ''' CategoryID. Table 1 holds attribute values keyed by CategoryID. The literal 3 matches the
    ''' one passed to SaveAttributeData.
    ''' </summary>
    Private Sub LoadAttributeData()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details")
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sError As String = ""
            Dim sSQL As String = ""

            tvAttrib.Nodes.Clear()
            ' The tree is cleared and the dataset replaced together, so no node keeps a Tag row
            ' from the previous unit.
            dsAttrib = New DataSet

            sSQL = "EXEC LoadAttributes 3, " & xNullFunctions.iNull(gCore.CurrentUnit.UnitID, 1)

            ' A failed fill is not reported, and the tree simply stays empty.
            If DT.SelectFill(sSQL, "Attributes", dsAttrib, sError) Then
                ' this procedure will load nodes and fetch data if this dataset is filled.
                AddNodes(0, Nothing)
            End If

            If tvAttrib.Nodes.Count > 0 Then
                ' Focusing the first node raises FocusedNodeChanged, which fills the attribute
                ' grid for that category.
                tvAttrib.SelectedNode = tvAttrib.Nodes(0)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the tree depth-first, starting with rows whose ParentID is 0. Example: rows
    ''' (CategoryID 1, ParentID 0) and (2, 1) give a root node 1, then a call for parent 1 adds node
    ''' 2 under it, and a call for 2 finds nothing. A category that is its own ancestor would
    ''' recurse without end.
    ''' </summary>
    Private Sub AddNodes(ByVal parentID As Integer, ByVal parentNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details", New Object() {parentID, parentNode})
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim rows() As DataRow = dsAttrib.Tables(0).Select("ParentID = " & parentID)

            For Each row As DataRow In rows
                Dim val As Integer = -1
                If parentNode IsNot Nothing Then
                    ' Root nodes are appended with parent -1, and child nodes with the Id of the
                    ' node just created for their parent.
                    val = parentNode.Id
                End If

                Dim currentNode As DevExpress.XtraTreeList.Nodes.TreeListNode
                currentNode = tvAttrib.AppendNode(xNullFunctions.sNull(row("CategoryName")), val)
                currentNode.SetValue(0, xNullFunctions.sNull(row("CategoryName")))
                ' The source row is kept in Tag, and the selection handler reads CategoryID from
                ' it.
                currentNode.Tag = row

                Call AddNodes(xNullFunctions.iNull(row.Item("CategoryID")), currentNode)
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid for the focused category from dsAttrib table 1. The grid is unbound first,
    ''' so a node with no Tag or with a CategoryID of 0 or less leaves it empty.
    ''' </summary>
    Private Sub tvAttrib_SelectedNodeChanged(sender As Object, e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles tvAttrib.FocusedNodeChanged
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details", New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            dgAttrib.DataSource = Nothing

            If e.Node IsNot Nothing AndAlso e.Node.Tag IsNot Nothing Then
                Dim drCat As DataRow = CType(e.Node.Tag, DataRow)
                Dim catID As Integer = xNullFunctions.iNull(drCat.Item("CategoryID"))

                If catID > 0 Then
                    Dim dtAttr As New DataTable
                    dtAttr.Columns.Add("Attribute", GetType(System.String))
                    dtAttr.Columns.Add("Value", GetType(System.String))
                    ' AttributeID is carried in the grid so that the cell edit handler knows which
                    ' attribute a row belongs to.
                    dtAttr.Columns.Add("AttributeID", GetType(System.Int32))
                    dtAttr.AcceptChanges()

                    Dim drAttributes() As DataRow = dsAttrib.Tables(1).Select("CategoryID = " & xNullFunctions.iNull(catID, 1))
                    For Each drAttribute As DataRow In drAttributes
                        Dim dr As DataRow = dtAttr.NewRow

                        dr.Item("Attribute") = xNullFunctions.sNull(drAttribute.Item("Attribute"))
                        dr.Item("Value") = xNullFunctions.sNull(drAttribute.Item("AttributeData"))
                        dr.Item("AttributeID") = xNullFunctions.iNull(drAttribute.Item("AttributeID"))

                        dtAttr.Rows.Add(dr)
                    Next

                    ' Accepting the changes leaves every added row Unchanged before binding.
                    dtAttr.AcceptChanges()
                    dgAttrib.DataSource = dtAttr
                    dgAttrib.SetProperties()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

    ''' <summary>
    ''' Saves each cell edit immediately. The attribute ID comes from the edited row and the value
    ''' from the edited cell. The value goes through the single ? placeholder as an OleDb parameter,
    ''' while the numeric IDs are joined into the text. On failure only a message is shown, and the
    ''' grid keeps the edited value.
    ''' </summary>
    Private Sub dgAttrib_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgAttrib.CellValueChanged
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details", New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim attID As Integer = dgAttrib.GetCellValue(dgAttrib.AllRows(e.RowIndex), "AttributeID")
            Dim val As String = dgAttrib.GetCellValue(dgAttrib.AllRows(e.RowIndex), e.ColumnIndex)

            Dim u As Integer = gCore.CurrentUnit.UnitID

            Dim sError As String = ""

            Dim params As New List(Of OleDbParameter)
            params.Add(New OleDbParameter("@AttributeData", xNullFunctions.sNull(val)))

            Dim sSQL As String = ""
            sSQL = "EXEC SaveAttributeData 0, " & xNullFunctions.iNull(attID, 1) & ", 3, " & xNullFunctions.iNull(u, 1) & ", ?, " & xNullFunctions.iNull(gUsr.RefID, 1) & ", 0"
            If Not DT.ExecuteSQL(sSQL, sError, params) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, "Save Attribute")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

#End Region

#Region "Documents"

    Private Sub LoadDocuments()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details")
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If gCore.CurrentUnit IsNot Nothing Then
                ' The documents control is only loaded when a unit is current. It receives the
                ' user, the data access object and the UseCaliberWeb2 setting.
                uDocs.LoadControl(gCore.CurrentUnit, gUsr, DT, gMgmtCO.UseCaliberWeb2)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

#End Region

#Region "Notes"

    Private Sub LoadNotes()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details")
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Unlike LoadDocuments this does not check for a current unit, so a missing unit
            ' raises an exception that is logged and rethrown. bIsReadOnly is passed through to
            ' the notes control.
            uNotes.LoadControl(ObjectTypes.Unit, gCore.CurrentUnit.UnitID, NoteTypes.Unit, gCore.CurrentUnit.ClientID, bIsReadOnly)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when there is no current group, otherwise the group's RentalGroup flag.
    ''' </summary>
    Private Function IsRentalGroup() As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details")
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim iRent As Boolean = False

            If Not (gCore.CurrentGroup Is Nothing) Then
                iRent = gCore.CurrentGroup.RentalGroup
            End If
            Return iRent
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Function

#End Region

#Region "Billing Parameters"


    ''' <summary>
    ''' Copies the square footage and billing value onto the current unit, saves each billing
    ''' parameter whose grid value differs from the stored one, then saves the unit itself. A unit
    ''' with UnitID 0 first takes its client and group from the current group.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Account Dashboard.Unit Details", New Object() {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sError As String = ""
            Dim sSQL As String = ""
            Dim u As Unit
            u = gCore.CurrentUnit

            If u.UnitID = 0 Then
                u.ClientID = gCore.CurrentGroup.ClientID
                u.GroupID = gCore.CurrentGroup.ID
            End If

            u.SQFT = xNullFunctions.iNull(txtSQFT.Text)
            ' The value is rounded to 12 decimal places with halves going away from zero, so
            ' 1.0000000000005 becomes 1.000000000001.
            u.BillingValue = Round(xNullFunctions.decNull(txtBillingValue.Text), 12, MidpointRounding.AwayFromZero)

            For Each row As ControlsLib.DJDataGridViewRow In dgParameters.AllRows
                Dim li As ListItem = CType(row.Tag, ListItem)

                Dim dCur As Decimal = CDec(xNullFunctions.decNull(dgParameters.GetCellValue(row, colPercentage.Index)))
                ' Example: a grid value of 12.5 against a stored 10 is saved, while 10 against 10
                ' is skipped.
                Dim dNew As Decimal = GetListItem(xNullFunctions.iNull(li.Value))

                'If the percentage changed, save
                If dCur <> dNew Then
                    sSQL = "EXEC SaveUnitBillingParameterValue " & xNullFunctions.iNull(li.Value, 1) & ", " & xNullFunctions.iNull(gCore.CurrentUnit.UnitID, 1) & ", " & xNullFunctions.decNull(Round(dCur, 12, MidpointRounding.AwayFromZero), 1)
                    ' The first failed save stops the loop and the method. Parameters saved before
                    ' it stay saved, and the unit itself is not saved.
                    If Not DT.ExecuteSQL(sSQL, sError, Nothing) Then
                        MsgBox(sError, MsgBoxStyle.Exclamation, "Save Parameters")
                        Return
                    End If
                    ' The saved value is recorded on the row's ListItem.
                    li.Tag = dCur
                End If
            Next

            ' The billing-parameter procedures have already run by this point. If the unit save
            ' fails, those changes stay saved, the grid is not reloaded and Save shows the error.
            If u.Save(sError) Then
                ' Both the grid and the totals are reloaded only after a successful unit save.
                LoadBillingParameters(mAR)
                LoadBillingParameterTotals()
                MsgBox("These parameters have been saved.", MsgBoxStyle.Information, "Parameters Saved")
            End If

            ' This only clears the local reference, and gCore.CurrentUnit still holds the unit.
            u = Nothing
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Unit Details")
        End Try
    End Sub

#End Region

End Class
