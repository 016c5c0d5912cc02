' Looks up one employee by ID through the LoadEmployee stored procedure and copies the single
' result row into a new Employee, including its Address and one division ID. Each column value
' goes through iNull, sNull or bNull before it is assigned. The call returns Nothing unless
' exactly one row comes back, and any data-layer failure surfaces as an exception.
Imports System.Drawing.Imaging
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Linq
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid.Columns
Imports AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam

Partial Public Class CommonFunctions

    ''' <summary>
    ''' Callers must supply a data object. They should check for Nothing, since a missing or
    ''' duplicated employee is not reported as an error.
    ''' </summary>
    Public Shared Function GetEmployee(ByVal employeeId As Integer, ByVal ldt As CaliberData.Data) As Employee
        If ldt Is Nothing Then
            Throw New ArgumentNullException("Data class cannot be null.")
        End If
        ' Params(0) declares a one-element array, holding only the @EmployeeID input.
        Dim Params(0) As OleDb.OleDbParameter
        Dim results As Employee = New Employee

        Params(0) = BuildParam(OleDb.OleDbType.Integer, employeeId, "@EmployeeID", ParameterDirection.Input, 0)
        Try
            Dim errs As String = ""
            Dim ds As DataSet = New DataSet

            ' On failure ExecuteSPFill leaves its message in errs, and the message is rethrown as
            ' a plain Exception.
            If Not ldt.ExecuteSPFill("[LoadEmployee]", Params, "employees", ds, errs) Then
                Throw New Exception(errs)
            Else
                ' Zero rows or two or more rows skip this block. For example, two rows for one ID
                ' give Nothing, not the first row.
                If ds.Tables("employees").Rows.Count = 1 Then
                    Dim row As DataRow = ds.Tables("employees").Rows(0)
                    ' DivisionIDs and Address must exist before the With block writes into them.
                    results.DivisionIDs = New ArrayList()
                    results.Address = New CommonClasses.Address()
                    results.EmployeeID = iNull(row.Item("EmployeeID"), 0, True)
                    With results
                        .DivisionIDs.Add(AlmeVo.xNullFunctions.iNull(row.Item("DivisionID"), 0, True))
                        .Prefix = sNull(row.Item("Prefix"), 0, True)
                        .FirstName = sNull(row.Item("FirstName"), 0, True)
                        .LastName = sNull(row.Item("LastName"), 0, True)
                        .Suffix = sNull(row.Item("Suffix"), 0, True)
                        .RoleID = iNull(row.Item("RoleID"), 0, True)
                        .Address.Address1 = sNull(row.Item("Address1"), 0, True)
                        .Address.Address2 = sNull(row.Item("Address2"), 0, True)
                        .Address.City = sNull(row.Item("City"), 0, True)
                        .Address.State = sNull(row.Item("State"), 0, True)
                        .Address.Zip = sNull(row.Item("Zip"), 0, True)
                        .Address.Country = sNull(row.Item("Country"), 0, True)
                        .Phone = sNull(row.Item("Phone"), 0, True)
                        .Mobile = sNull(row.Item("Mobile"), 0, True)
                        .Fax = sNull(row.Item("Fax"), 0, True)
                        .Email = sNull(row.Item("Email"), 0, True)
                        .Company = sNull(row.Item("Company"), 0, True)
                        .Title = sNull(row.Item("Title"), 0, True)
                        .Active = iNull(row.Item("Active"), 0, True)
                        .AssignByCostCenters = bNull(row.Item("AssignByCostCenters"), 0, True)
                        .UseDefaultEmailClient = bNull(row.Item("UseDefaultEmailClient"), 0, True)
                    End With
                    Return results
                End If
            End If
        Catch ex As Exception
            ' Throw without an argument keeps the original stack trace, so this handler only
            ' passes errors up.
            Throw
        End Try

        ' Reached only when the result row count is not exactly 1.
        Return Nothing
    End Function


End Class
