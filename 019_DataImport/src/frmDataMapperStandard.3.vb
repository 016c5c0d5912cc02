' Drives the destination side of the data mapper form. When the user picks an import type, the
' selection handler first rebuilds the destination column list through
' LoadDestinationImportProperties. It then shows or hides the update-mode radio buttons and the
' budget inputs for that type. LoadDestinationImportProperties dispatches on the form's base
' import type. The standard loader merges the target table's columns with ImportParameters rows,
' carries over source mappings and transforms already held in mImportProcess, and fills
' dgDestination. The loaders share mDS and mImportProcess with the rest of the form and report
' failure through a False return and a ByRef message.
Imports AlmeVo
Imports SharedObjects
Imports Globals
Imports System.Runtime.InteropServices
Imports Reports.BMReports
Imports ControlsLib
Imports ReportGenUtility
Imports Reports

Partial Public Class frmDataMapperStandard
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Resets the budget inputs to hidden on every change, so only the Budget branch below turns
    ''' them back on. If nothing is selected, the handler stops after hiding them and leaves the
    ''' radio buttons as they were.
    ''' </summary>
    Private Sub cmbImporttype_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbImporttype.SelectedIndexChanged
        Me.lblBudgetClient.Visible = False
        Me.lblBudgYear.Visible = False
        Me.cmbClients.Visible = False
        Me.nudBudgYear.Visible = False
        Me.lblBudgName.Visible = False
        Me.txtBudgName.Visible = False

        Dim sql As String = ""
        If Me.cmbImporttype.SelectedItem IsNot Nothing Then
            ' The link count restarts at zero for each newly chosen type, before the destination
            ' columns are rebuilt.
            mLinkCount = 0
            Dim importType As ImportTypeObject = DirectCast(Me.cmbImporttype.SelectedItem, ImportTypeObject)
            Dim erMsg As String = ""

            ' The destination grid is rebuilt before any visibility change. On failure the message
            ' is shown and the handler returns, so the radio buttons keep their previous
            ' visibility and the budget inputs stay hidden.
            If Not LoadDestinationImportProperties(importType, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, Globals.gBrandName)
                Return
            End If

            ' Clients and UnitsAndOwners imports offer no choice of update mode, so all three
            ' radio buttons are hidden.
            If importType.ImportTypeEnum = ImportTypes.Clients Or importType.ImportTypeEnum = ImportTypes.UnitsAndOwners Then
                'Define the behavior of the radio buttons
                Me.rdoAllowUpdate.Visible = False
                Me.rdoInsertAny.Visible = False
                Me.rdoInsertOnly.Visible = False

            ElseIf importType.ImportTypeEnum = ImportTypes.Budget Then

                Me.rdoAllowUpdate.Visible = False
                Me.rdoInsertAny.Visible = False
                Me.rdoInsertOnly.Visible = False
                Me.lblBudgetClient.Visible = True
                Me.lblBudgYear.Visible = True
                Me.cmbClients.Visible = True
                Me.nudBudgYear.Visible = True
                Me.lblBudgName.Visible = True
                Me.txtBudgName.Visible = True


                ' Picks the budget year from the current month. In months January to June of year
                ' N the default is N. From July onward it is N+1, so in August of year N the box
                ' shows N+1 and the name becomes "N+1 Budget".
                If Date.Today.Month < 7 Then
                    Me.nudBudgYear.Value = Date.Today.Year
                Else
                    Me.nudBudgYear.Value = Date.Today.Year + 1
                End If
                Me.txtBudgName.Text = nudBudgYear.Value & " Budget"


                'load the combo box
                Dim ds As New DataSet
                Dim erMsg2 As String
                ' The client list comes from a stored procedure keyed on the current user's RefID.
                ' If the query fails, the message is shown and the combo is left untouched.
                sql = "EXEC  LoadAllAssignedClients " & iNull(gUsr.RefID, 1, True)
                If Not DT.SelectFill(sql, "Clients", ds, erMsg2) Then
                    MsgBox(erMsg2, MsgBoxStyle.Exclamation, Globals.gBrandName)
                    Return
                End If


                ' The combo is cleared before filling, so choosing Budget again does not duplicate
                ' clients. Each entry carries the client's ID, its name and its fiscal-year start
                ' month.
                Me.cmbClients.Items.Clear()
                For Each drCliens As DataRow In ds.Tables("Clients").Rows
                    Dim cboClientsBegin As ComboObj

                    cboClientsBegin = New ComboObj(CType(iNull(drCliens("ClientID")), Integer), _
                                            sNull(drCliens("ClientName")),
                                            iNull(drCliens("FYStartMonth")))

                    Me.cmbClients.Items.Add(cboClientsBegin)
                Next

            ElseIf importType.ImportTypeEnum = ImportTypes.AutoReconciliation Then
                ' AutoReconciliation hides the radio buttons as well as the budget inputs. The
                ' budget inputs were already hidden at the top of the handler.
                Me.rdoAllowUpdate.Visible = False
                Me.rdoInsertAny.Visible = False
                Me.rdoInsertOnly.Visible = False
                Me.lblBudgetClient.Visible = False
                Me.lblBudgYear.Visible = False
                Me.cmbClients.Visible = False
                Me.nudBudgYear.Visible = False
                Me.lblBudgName.Visible = False
                Me.txtBudgName.Visible = False
            Else
                ' Every other import type lets the user pick an update mode.
                Me.rdoAllowUpdate.Visible = True
                Me.rdoInsertAny.Visible = True
                Me.rdoInsertOnly.Visible = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Chooses a loader by mBaseImportType, the form's base type, not by the type passed in;
    ''' impType is only forwarded. A base type with no matching Case loads nothing and still returns
    ''' True. Any exception becomes a False return with its message in erMsg.
    ''' </summary>
    Private Function LoadDestinationImportProperties(impType As ImportTypeObject, ByRef erMsg As String) As Boolean

        Try

            Select Case mBaseImportType
                Case ImportTypes.StandardData
                    Return LoadStandardDestinationImportProperties(impType, erMsg)
                Case ImportTypes.BillingRecords
                    Return LoadBillingRecordDestinationImportProperties(impType, erMsg)
                Case ImportTypes.UnitsAndOwners
                    Return LoadTableIndependentDestinationImportProperties(impType, erMsg)
                Case ImportTypes.Clients
                    Return LoadTableIndependentDestinationImportProperties(impType, erMsg)
                Case ImportTypes.Vendors
                    Return LoadStandardDestinationImportProperties(impType, erMsg)
                Case ImportTypes.ACH
                    Return LoadStandardDestinationImportProperties(impType, erMsg)
                Case ImportTypes.Budget
                    Return LoadTableIndependentBasicDestinationImportProperties(impType, erMsg)
                Case ImportTypes.AutoReconciliation
                    Return LoadTableIndependentBasicDestinationImportProperties(impType, erMsg)
                Case ImportTypes.PostingCodes
                    Return LoadStandardDestinationImportProperties(impType, erMsg)

            End Select

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Builds the destination column list in three passes. First come the target table's own
    ''' columns, then ImportParameters rows flagged as link fields, then any remaining unhidden
    ''' parameter rows. The combined list is sorted and the visible columns are shown in
    ''' dgDestination. Returns False with erMsg set if a query fails or anything throws.
    ''' </summary>
    Private Function LoadStandardDestinationImportProperties(impType As ImportTypeObject, ByRef erMsg As String) As Boolean
        Try
            Dim allDestCols As New ArrayList

            Me.dgDestination.Rows.Clear()

            Dim sql As String = ""

            ' mDS is replaced, so the table schema is always Tables(0) and the parameters land in
            ' a second table named ImportParameters.
            mDS = New DataSet

            ' Filtering the identity field on 0 fetches the table's column set; only the columns
            ' are read below, never the rows.
            sql = "SELECT * FROM " & impType.TableName & " WHERE " & impType.TableIdentityField & " = 0"

            If Not DT.SelectFill(sql, impType.TableName, mDS, erMsg) Then
                Return False
            End If

            ' Renamed before matching, so ImportParameters rows and earlier mappings must use
            ' CheckingAccountNumber and ACHName rather than the raw names.
            If mDS.Tables(0).Columns.Contains("AccountNumber") Then
                mDS.Tables(0).Columns("AccountNumber").ColumnName = "CheckingAccountNumber"
            End If

            If mDS.Tables(0).Columns.Contains("Name") Then
                mDS.Tables(0).Columns("Name").ColumnName = "ACHName"
            End If

            sql = "SELECT * FROM ImportParameters WHERE ImportTypeID = " & impType.ImportTypeID & " ORDER BY DisplayOrder"

            If Not DT.SelectFill(sql, "ImportParameters", mDS, erMsg) Then
                Return False
            End If

            ' Marks each parameter row already turned into a column, so the last pass can pick up
            ' only the rows nobody used.
            mDS.Tables("ImportParameters").Columns.Add("Used", GetType(String))


            For Each dc As DataColumn In mDS.Tables(0).Columns
                Dim newCol As New Column

                ' A table column with no ImportParameters row keeps this type and its own name as
                ' display name. A matching row overrides both.
                newCol.DataType = SetDataType(dc)

                newCol.DisplayColumnName = dc.ColumnName
                newCol.SystemColName = dc.ColumnName
                newCol.TableName = (mDS.Tables(0).TableName)

                Dim drs() As DataRow = mDS.Tables("ImportParameters").Select("ImportColumnName = " & sNull(dc.ColumnName, 1, True))

                ' If several parameter rows share the column name, each overwrites the previous
                ' one, so the last row wins.
                For Each dr As DataRow In drs
                    newCol.DisplayColumnName = sNull(dr("ImportColDisplayName"))
                    newCol.DisplayOrder = iNull(dr("DisplayOrder"))
                    newCol.DataType = iNull(dr("DataType"))
                    newCol.IsRequired = bNull(dr("IsRequired"))
                    newCol.IsUnique = bNull(dr("IsUnique"))
                    newCol.IsHidden = bNull(dr("IsHidden"))
                    newCol.IsCombo = bNull(dr("IsCombo"))
                    newCol.IsIdentity = bNull(dr("IsIdentity"))
                    newCol.IsSecondaryKey = bNull(dr("IsSecondaryKey"))
                    newCol.DefaultNullValue = dr("DefaultNullValue")
                    newCol.AllowComboAdd = bNull(dr("AllowComboAdd"))
                    newCol.ComboTableName = sNull(dr("ComboTable"))
                    newCol.ComboTableIDField = sNull(dr("ComboTableIDField"))
                    newCol.ComboTableDataField = sNull(dr("ComboTableDataField"))

                    dr("Used") = "X"
                Next

                ' Restores an existing mapping by system column name. Source columns and
                ' transforms come from the first matching destination column only.
                If mImportProcess IsNot Nothing Then

                    For Each impCol As Column In mImportProcess.DestinationCols
                        If impCol.SystemColName = newCol.SystemColName Then
                            For Each srcCol As Column In impCol.SourceCols
                                newCol.SourceCols.Add(srcCol)
                            Next
                            newCol.DestinationTransforms = impCol.DestinationTransforms
                            newCol.TransformCompleteOutput = impCol.TransformCompleteOutput
                            Exit For
                        End If
                    Next

                End If
                allDestCols.Add(newCol)

            Next

            ' Link-field parameters become columns even though they are not in the target table.
            ' They also carry the link table name and key fields used to join it.
            For Each dr As DataRow In mDS.Tables("ImportParameters").Select("IsLinkField = " & bNull(True, 1, True))
                Dim newCol As New Column

                newCol.DataType = iNull(dr("DataType"))
                newCol.TableName = (mDS.Tables(0).TableName)
                newCol.SystemColName = sNull(dr("ImportColumnName"))
                newCol.DisplayColumnName = sNull(dr("ImportColDisplayName"))
                newCol.DisplayOrder = iNull(dr("DisplayOrder"))
                newCol.IsRequired = bNull(dr("IsRequired"))
                newCol.IsUnique = bNull(dr("IsUnique"))
                newCol.IsHidden = bNull(dr("IsHidden"))
                newCol.IsCombo = bNull(dr("IsCombo"))
                newCol.IsIdentity = bNull(dr("IsIdentity"))
                newCol.IsSecondaryKey = bNull(dr("IsSecondaryKey"))
                newCol.DefaultNullValue = dr("DefaultNullValue")
                newCol.AllowComboAdd = bNull(dr("AllowComboAdd"))
                newCol.ComboTableName = sNull(dr("ComboTable"))
                newCol.IsLinkTable = bNull(dr("IsLinkField"))
                newCol.LinkTableName = sNull(dr("LinkTableName"))
                newCol.LinkTableMyKeyField = sNull(dr("LinkTableKeyName"))
                newCol.LinkTableForeignKeyField = sNull(dr("LinkTableFKName"))
                newCol.ComboTableIDField = sNull(dr("ComboTableIDField"))
                newCol.ComboTableDataField = sNull(dr("ComboTableDataField"))

                dr("Used") = "X"
                allDestCols.Add(newCol)

                If mImportProcess IsNot Nothing Then
                    For Each impCol As Column In mImportProcess.DestinationCols
                        If impCol.SystemColName = newCol.SystemColName Then
                            For Each srcCol As Column In impCol.SourceCols
                                newCol.SourceCols.Add(srcCol)
                            Next
                            newCol.DestinationTransforms = impCol.DestinationTransforms
                            newCol.TransformCompleteOutput = impCol.TransformCompleteOutput
                            Exit For
                        End If
                    Next
                End If

            Next

            ' Picks up parameter rows matched by neither earlier pass. Hidden ones are skipped
            ' entirely, so they never enter allDestCols.
            For Each dr As DataRow In mDS.Tables("ImportParameters").Select("Used IS NULL AND IsHidden = 0")

                Dim newCol As New Column

                newCol.DataType = iNull(dr("DataType"))
                newCol.TableName = (mDS.Tables(0).TableName)
                newCol.SystemColName = sNull(dr("ImportColumnName"))
                newCol.DisplayColumnName = sNull(dr("ImportColDisplayName"))
                newCol.DisplayOrder = iNull(dr("DisplayOrder"))
                newCol.IsRequired = bNull(dr("IsRequired"))
                newCol.IsUnique = bNull(dr("IsUnique"))
                newCol.IsHidden = bNull(dr("IsHidden"))
                newCol.IsCombo = bNull(dr("IsCombo"))
                newCol.IsIdentity = bNull(dr("IsIdentity"))
                newCol.IsSecondaryKey = bNull(dr("IsSecondaryKey"))
                newCol.DefaultNullValue = dr("DefaultNullValue")
                newCol.AllowComboAdd = bNull(dr("AllowComboAdd"))
                newCol.ComboTableName = sNull(dr("ComboTable"))
                newCol.IsLinkTable = bNull(dr("IsLinkField"))
                newCol.LinkTableName = sNull(dr("LinkTableName"))
                newCol.LinkTableMyKeyField = sNull(dr("LinkTableKeyName"))
                newCol.LinkTableForeignKeyField = sNull(dr("LinkTableFKName"))
                newCol.ComboTableIDField = sNull(dr("ComboTableIDField"))
                newCol.ComboTableDataField = sNull(dr("ComboTableDataField"))

                If mImportProcess IsNot Nothing Then
                    For Each impCol As Column In mImportProcess.DestinationCols
                        If impCol.SystemColName = newCol.SystemColName Then
                            For Each srcCol As Column In impCol.SourceCols
                                newCol.SourceCols.Add(srcCol)
                            Next
                            newCol.DestinationTransforms = impCol.DestinationTransforms
                            newCol.TransformCompleteOutput = impCol.TransformCompleteOutput
                            Exit For
                        End If
                    Next
                End If

                allDestCols.Add(newCol)

            Next

            ' Ordering relies on Column's own comparison, so grid order follows however Column
            ' compares.
            allDestCols.Sort()

            ' Hidden columns stay in allDestCols but get no grid row. Each visible row keeps its
            ' Column in Tag, and the cell values come from the Column's default indexed property.
            For Each impCol As Column In allDestCols
                If Not impCol.IsHidden Then
                    Dim dgRow As New DataGridViewRow
                    dgRow.Tag = impCol
                    dgRow.CreateCells(Me.dgDestination, impCol(imgLocks, True))
                    Me.dgDestination.Rows.Add(dgRow)

                    ' Cells 2, 3 and 4 get tooltips for the required, unique and transform
                    ' columns.
                    dgRow.Cells(2).ToolTipText = IIf(impCol.IsRequired, "Required Field", "")
                    dgRow.Cells(3).ToolTipText = IIf(impCol.IsUnique, "Unique Field", "")
                    dgRow.Cells(4).ToolTipText = "Data Transform"
                End If
            Next

            ' The rebuilt list replaces the old mapping, so columns with no earlier match carry no
            ' sources.
            If mImportProcess IsNot Nothing Then mImportProcess.DestinationCols = allDestCols

            ' Calls the source grid's scroll handler with a First scroll at offset 0, passing the
            ' destination grid as sender.
            dgExcelSource_Scroll(Me.dgDestination, New ScrollEventArgs(ScrollEventType.First, 0))

            ' Runs last, after both the grid and DestinationCols have been rebuilt.
            ReconcileSourcesAndDests()

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

End Class
