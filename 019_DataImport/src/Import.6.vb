' Imports owner and lot rows from the in-memory input table into the database for one client and
' group. RunOwnerLotImport can first narrow mDTInput to a row range or drop trailing rows. It then
' reads client settings from a stored procedure's output parameters and loads the client's
' existing units, accounts, contacts, custom field data and contact links into one DataSet. Each
' input row is stamped with the group ID and handed with that DataSet to
' WriteUnitContactRowWithGroup, and rows it rejects go to LogRowAsError. ValidateStartDate checks
' a row's dtStart text and logs failures the same way.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports AlmeVo.Enums
Imports AlmeVo

Imports System.Text
Imports System.Globalization
Imports DataCore
Imports ControlsLib
Imports DataImport.MRHelper
Imports System.Data.OleDb

Partial Public Class Import

#Region "Import"

    Public Function RunOwnerLotImport(ByVal iClientID As Integer, iGroupID As Integer, bAllowUpdates As Boolean, bOnlyInsertNewRecords As Boolean, bImportSpecific As Boolean, iStartingRow As Integer, iEndingRow As Integer, bIgnoreLast As Boolean, iIgnoreLastXRows As Integer, ByRef erMsg As String) As Boolean
        Try
            ' When both flags are set, the ElseIf below lets the specific range win and
            ' bIgnoreLast is ignored.
            If bImportSpecific = True Or bIgnoreLast = True Then
                Dim NewDT As DataTable = mDTInput.Clone
                If bImportSpecific = True Then
                    ' Row numbers are 1-based and inclusive, so rows 3 to 5 copy indexes 2, 3 and
                    ' 4; an end past the last row makes Rows(z) throw, which the Catch turns into
                    ' erMsg.
                    Dim i As Integer = iStartingRow - 1
                    Dim ii As Integer = iEndingRow - 1
                    For z = i To ii
                        NewDT.Rows.Add(mDTInput.Rows(z).ItemArray)
                    Next
                ElseIf bIgnoreLast = True Then
                    ' With 10 rows and iIgnoreLastXRows = 2, iCount is 8 and indexes 0 through 7
                    ' are kept.
                    Dim iCount As Integer = mDTInput.Rows.Count - iIgnoreLastXRows
                    For z = 0 To iCount - 1
                        NewDT.Rows.Add(mDTInput.Rows(z).ItemArray)
                    Next
                End If
                ' From here on every step, including the error table clone, sees only the selected
                ' rows.
                mDTInput = NewDT
            End If

            Dim sSQL As String = ""
            Dim eAcctSetting As AccountNumberSettings = AccountNumberSettings.[Global]
            Dim eARBasis As AccountingBasis
            Dim bExtendAddressToUnits As Boolean
            Dim arParams As New ArrayList
            Dim p As OleDbParameter
            p = New OleDbParameter("@ClientID", iClientID)
            p.OleDbType = OleDbType.Integer
            arParams.Add(p)
            p = New OleDbParameter("@AcctSetting", OleDbType.Integer)
            p.Direction = ParameterDirection.Output
            arParams.Add(p)
            p = New OleDbParameter("@ARBasis", OleDbType.Integer)
            p.Direction = ParameterDirection.Output
            arParams.Add(p)
            p = New OleDbParameter("@ExtendAddressToUnits", OleDbType.Integer)
            p.Direction = ParameterDirection.Output
            arParams.Add(p)

            ' After the call, the output values are read back from this same array, matched by
            ' parameter name rather than position.
            Dim params() As OleDbParameter = arParams.ToArray(GetType(OleDbParameter))
            If Not DT.ExecuteSP("GetClientImportDetail", params, erMsg) Then
                Return False
            End If

            For i = 0 To params.Count - 1
                p = params(i)
                If p.ParameterName = "@AcctSetting" Then
                    eAcctSetting = iNull(p.Value)
                ElseIf p.ParameterName = "@ARBasis" Then
                    eARBasis = iNull(p.Value)
                ElseIf p.ParameterName = "@ExtendAddressToUnits" Then
                    bExtendAddressToUnits = bNull(p.Value)
                End If
            Next

            ' The error table takes the input's column layout, so rejected rows share one schema
            ' with the input.
            mDTErrors = mDTInput.Clone

            Dim ds As New DataSet

            Dim rowCt As Integer = 0

            ds = New DataSet

            ' The lookups are loaded once, before the loop, into named tables of one DataSet that
            ' is passed to every row write.
            sSQL = "EXEC LoadAllUnitsFromClientID " & iNull(iClientID)
            If Not DT.SelectFill(sSQL, "ExistingUnits", ds, erMsg) Then Return False
            sSQL = "EXEC LoadAllUnitAccountsFromClientID " & iNull(iClientID)
            If Not DT.SelectFill(sSQL, "ExistingUnitAccounts", ds, erMsg) Then Return False
            sSQL = "EXEC [LoadAllUnitAccountContactsFromClientID] " & iNull(iClientID)
            If Not DT.SelectFill(sSQL, "ExistingContacts", ds, erMsg) Then Return False
            sSQL = "SELECT * FROM CFData WHERE IsDeleted = 0 AND (RefType = " & iNull(ObjectTypes.UnitAccount, 1) & " OR RefType = " & iNull(ObjectTypes.Contact, 1) & " OR RefType = " & iNull(ObjectTypes.Contact, 1) & ")"
            If Not DT.SelectFill(sSQL, "ExistingCFData", ds, erMsg) Then Return False
            sSQL = "SELECT l.UnitAccountContactID, l.ContactID, l.UnitAccountID FROM LinkContactToUnitAccount l INNER JOIN UnitAccounts ua ON ua.UnitAccountID = l.UnitAccountID WHERE l.IsDeleted = 0 AND ua.IsDeleted = 0 AND ua.ClientID = " & iNull(iClientID, 1)
            If Not DT.SelectFill(sSQL, "ExistingLinkContactToUnitAccount", ds, erMsg) Then Return False

            ' rowCt is incremented before the write, so the status text shows the row's 1-based
            ' position but WriteUnitContactRowWithGroup receives one more than that.
            rowCt = 1
            For Each r As DataRow In mDTInput.Rows
                RaiseEvent SBTextChanged("Importing " & rowCt.ToString & " of " & mDTInput.Rows.Count & " rows...")
                RaiseEvent StepPB()
                rowCt += 1
                ' Pumping messages lets the status text and progress bar repaint during a long
                ' loop.
                Application.DoEvents()

                ' r.Table is mDTInput, so the column is added on the first row only and later rows
                ' find it present.
                If Not r.Table.Columns.Contains("GroupID") Then
                    r.Table.Columns.Add("GroupID", GetType(Integer))
                End If
                r("GroupID") = iGroupID

                ' A failing row does not stop the loop; it is logged with erMsg and the next row
                ' is processed, so the function still returns True.
                If Not WriteUnitContactRowWithGroup(r, eAcctSetting, eARBasis, iClientID, ds, erMsg, rowCt) Then
                    Application.DoEvents()
                    LogRowAsError(r, "", erMsg)
                End If
            Next

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

#End Region

#Region "Validation"

    ''' <summary>
    ''' Returns True without checking when there is no dtStart column; an empty value or "1/1/2000"
    ''' counts as not provided.
    ''' </summary>
    Private Function ValidateStartDate(ByRef dr As DataRow, ByRef iRowCount As Integer)
        Dim sbError As New StringBuilder
        If dr.Table.Columns.Contains("dtStart") Then
            Dim startDate As String = sNull(dr("dtStart")).Trim
            If startDate = "" OrElse startDate = "1/1/2000" Then
                sbError.Append("StartDate is required but was not provided. Error found in row ").Append(iRowCount)
            Else
                ' Check if the date is in MM/DD/YYYY or MM/DD/YY format with exact format validation
                If Not Regex.IsMatch(startDate, "^\d{1,2}/\d{1,2}/\d{2}$") AndAlso Not Regex.IsMatch(startDate, "^\d{1,2}/\d{1,2}/\d{4}$") Then
                    ' The shape check and the parse check below both run, so one bad value can add
                    ' two messages to the row's error text.
                    sbError.Append("StartDate must be in MM/DD/YY or MM/DD/YYYY format (e.g., 12/25/23 or 12/25/2023). No periods or dashes allowed.").Append("Error found in row ").Append(iRowCount)
                End If

                ' Ensure it is a valid date
                Dim parsedDate As DateTime
                ' The invariant culture keeps "/" as the date separator in
                ' these formats. A value like "2/30/2024" passes the shape check but fails here.
                If Not DateTime.TryParseExact(startDate, "M/d/yy", CultureInfo.InvariantCulture, DateTimeStyles.None, parsedDate) AndAlso
                   Not DateTime.TryParseExact(startDate, "M/d/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, parsedDate) AndAlso
                   Not DateTime.TryParseExact(startDate, "MM/dd/yy", CultureInfo.InvariantCulture, DateTimeStyles.None, parsedDate) AndAlso
                   Not DateTime.TryParseExact(startDate, "MM/dd/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, parsedDate) Then
                    sbError.Append($"StartDate '{startDate}' could not be parsed as a valid date in MM/DD/YY format.").Append("Error found in row ").Append(iRowCount)
                End If
            End If
        End If

        ' The combined text is passed as both message arguments of LogRowAsError, and the row then
        ' fails validation.
        If sbError.Length > 0 Then
            LogRowAsError(dr, sbError.ToString, sbError.ToString)
            Return False
        End If

        Return True
    End Function

#End Region

End Class
