' Shared helpers on CommonFunctions that export owner ID matches to an Excel workbook through COM
' interop, read scheduler items and their parameters from stored procedures, build a bank account
' provider client, read enum descriptions and load unit accounts. A small lookup class indexes
' unit accounts by current and prior account number, and CompanyHomeObject shows a company name
' through ToString. The bank path runs from GetBankAccountProvider through GetBank,
' GetIntegrationPartnerSettings and GetIntegrationPartner to GetBankCredential and the per-bank
' token helpers, one of which saves a refreshed token through Globals.DT. Some methods take an ldt
' connection while others use the shared DT.
Imports System.IO
Imports System.Security.Cryptography
Imports Integrations
Imports System.ComponentModel
Imports AlmeVo.Enums
Imports System.Net.Mail
Imports Caliber.BankingIntegration.Clients
Imports Caliber.BankingIntegration.Models
Imports Common_Objects.My.Resources
Imports Caliber.TaskAgent
Imports DevExpress.XtraWaitForm
Imports ExcelDataReader
Imports Reports.Forms.Receivables
Imports QRCoder
Imports DevExpress.XtraSpreadsheet.Utilities
Imports System.Web.UI.WebControls
Imports Serilog.Parsing
Imports ControlsLib
Imports System.IdentityModel.Tokens.Jwt
Imports DevExpress.CodeParser
Imports System.Reflection
Imports DevExpress.XtraCharts
Imports ThemeTools

Partial Public Class CommonFunctions

    ''' <summary>
    ''' Each match goes to one of two sheets by MatchType: resident matches to "Residents", all
    ''' others to "Properties". The workbook is saved under a new temporary name and opened with its
    ''' associated program. For example, two resident matches and one property match fill Residents
    ''' rows 2–3 and Properties row 2.
    ''' </summary>
    Public Shared Sub CreateSpreadsheetForMatches(matches As List(Of OwnerMatch))
        Dim fileToSave As String

        Dim xlApp As Microsoft.Office.Interop.Excel.Application = New Microsoft.Office.Interop.Excel.Application
        Dim xlWorkBooks As Microsoft.Office.Interop.Excel.Workbooks = xlApp.Workbooks()
        Dim xlWorkBook As Microsoft.Office.Interop.Excel.Workbook = xlWorkBooks.Add

        ' Turns off Excel prompts so SaveAs cannot stop on a dialog while the instance is hidden.
        xlApp.DisplayAlerts = False


        Dim xlWorksheet1 As Microsoft.Office.Interop.Excel.Worksheet = CType(xlWorkBook.Worksheets(1), Microsoft.Office.Interop.Excel.Worksheet)
        ' Worksheets.Add with no arguments inserts the new sheet before the active one, so
        ' "Properties" comes before "Residents" in tab order.
        Dim xlWorksheet2 As Microsoft.Office.Interop.Excel.Worksheet = CType(xlWorkBook.Worksheets.Add(), Microsoft.Office.Interop.Excel.Worksheet)

        xlWorksheet1.Name = "Residents"
        xlWorksheet2.Name = "Properties"

        ' Both counters start on the header row and are increased before each write, so data
        ' begins at row 2 and the two sheets advance independently.
        Dim residentsRow As Integer = 1
        Dim propertiesRow As Integer = 1
        xlWorksheet1.Cells(residentsRow, 1).FormulaR1C1 = "PMID"
        xlWorksheet1.Cells(residentsRow, 2).FormulaR1C1 = "PropertyID"
        xlWorksheet1.Cells(residentsRow, 3).FormulaR1C1 = "PropertyName"
        xlWorksheet1.Cells(residentsRow, 4).FormulaR1C1 = "Current ResidentID"
        xlWorksheet1.Cells(residentsRow, 5).FormulaR1C1 = "New ResidentID"

        For col = 1 To 5
            xlWorksheet1.Columns(col).ColumnWidth = 20
            xlWorksheet1.Columns(col).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft
        Next

        xlWorksheet2.Cells(propertiesRow, 1).FormulaR1C1 = "PMID"
        xlWorksheet2.Cells(propertiesRow, 2).FormulaR1C1 = "PropertyName"
        xlWorksheet2.Cells(propertiesRow, 3).FormulaR1C1 = "Current PropertyID"
        xlWorksheet2.Cells(propertiesRow, 4).FormulaR1C1 = "New PropertyID"

        For col = 1 To 4
            xlWorksheet2.Columns(col).ColumnWidth = 20
            xlWorksheet2.Columns(col).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft
        Next

        For Each matchItem In matches
            If matchItem.MatchType = OwnerMatch.MatchTypes.Resident Then
                residentsRow += 1

                ' The leading apostrophe makes Excel store the value as text, so IDs keep leading
                ' zeros and are not read as numbers or formulas.
                xlWorksheet1.Cells(residentsRow, 1).FormulaR1C1 = "'" & matchItem.PMID
                xlWorksheet1.Cells(residentsRow, 2).FormulaR1C1 = "'" & matchItem.PropertyID
                xlWorksheet1.Cells(residentsRow, 3).FormulaR1C1 = "'" & matchItem.PropertyName
                xlWorksheet1.Cells(residentsRow, 4).FormulaR1C1 = "'" & matchItem.OldValue
                xlWorksheet1.Cells(residentsRow, 5).FormulaR1C1 = "'" & matchItem.NewValue
            Else
                propertiesRow += 1

                xlWorksheet2.Cells(propertiesRow, 1).FormulaR1C1 = "'" & matchItem.PMID
                xlWorksheet2.Cells(propertiesRow, 2).FormulaR1C1 = "'" & matchItem.PropertyName
                xlWorksheet2.Cells(propertiesRow, 3).FormulaR1C1 = "'" & matchItem.OldValue
                xlWorksheet2.Cells(propertiesRow, 4).FormulaR1C1 = "'" & matchItem.NewValue
            End If
        Next

        ' A GUID file name keeps repeated exports from overwriting each other; the temp folder
        ' under gUserSettingsPath has to exist already.
        fileToSave = gUserSettingsPath & "temp\" & System.Guid.NewGuid.ToString
        Dim extension As String
        Dim xlFileFormat As Microsoft.Office.Interop.Excel.XlFileFormat

        ' Versions "12.0" and "14.0" match directly, and any version that iNull converts to more
        ' than 14 also gets the Open XML .xlsx format. All other versions are saved in the older
        ' .xls format.
        If xlApp.Version = "12.0" Or xlApp.Version = "14.0" Or xNullFunctions.iNull(xlApp.Version, 0, True) > 14 Then
            extension = ".xlsx"
            xlFileFormat = Microsoft.Office.Interop.Excel.XlFileFormat.xlOpenXMLWorkbook
        Else
            extension = ".xls"
            xlFileFormat = Microsoft.Office.Interop.Excel.XlFileFormat.xlExcel9795
        End If

        fileToSave = fileToSave & extension

        ' The workbook is closed, Excel quits and the COM object is released before the file is
        ' opened, so the hidden instance does not hold the file.
        Try
            xlWorkBook.SaveAs(fileToSave, xlFileFormat)
            xlWorkBook.Close()
            xlWorkBooks.Close()
            xlApp.Quit()

            releaseObject(xlApp)
            xlApp = Nothing

            Dim startInfo = New ProcessStartInfo(fileToSave)

            System.Diagnostics.Process.Start(startInfo)
        Catch ex As Exception
            ' If the failure came after xlApp was released, the exception is rethrown. Otherwise
            ' it is swallowed and the Excel window is made visible, so the user can see the
            ' workbook and deal with it.
            If xlApp Is Nothing Then
                Throw
            End If
            xlApp.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlNormal
            xlApp.Visible = True
        End Try
    End Sub


    ''' <summary>
    ''' Retrieves the list of scheduled tasks from the database
    ''' </summary>
    ''' <param name="ldt"></param>
    ''' <returns></returns>
    Public Overloads Shared Function GetScheduledTasks(ByVal ldt As CaliberData.Data) As List(Of ScheduleItem)
        ' Results come from the "si" table filled by LoadScheduleItems. A failed call throws with
        ' the error text from ExecuteSPFill. ItemID is read without a null check, while the
        ' nullable columns are only copied when they hold a value, so those properties keep their
        ' defaults otherwise.
        Dim retObj As List(Of ScheduleItem)
        Dim ds As DataSet
        Dim errMessage As String

        ds = New DataSet
        errMessage = ""

        retObj = New List(Of ScheduleItem)
        If Not ldt.ExecuteSPFill("LoadScheduleItems", "si", ds, errMessage) Then
            Throw New Exception(errMessage)
        End If

        For Each eDR As DataRow In ds.Tables("si").Rows
            Dim newItem As New ScheduleItem
            newItem.ItemID = eDR("ItemID")
            newItem.ItemName = xNullFunctions.sNull(eDR("ItemName"))
            newItem.Interval = xNullFunctions.iNull(eDR("Interval"))
            newItem.TaskID = xNullFunctions.iNull(eDR("TaskID"))
            If Not IsDBNull(eDR("TaskType")) Then
                newItem.TaskType = xNullFunctions.iNull(eDR("TaskType"))
            End If
            If Not IsDBNull(eDR("IntervalType")) Then
                newItem.IntervalType = xNullFunctions.iNull(eDR("IntervalType"))
            End If
            If Not IsDBNull(eDR("LastRun")) Then
                newItem.LastRunDate = eDR("LastRun")
            End If
            If Not IsDBNull(eDR("SchedTime")) Then
                newItem.ScheduledTime = eDR("SchedTime")
            End If

            retObj.Add(newItem)
        Next

        Return retObj
    End Function

    ''' <summary>
    ''' Retrieves a list of parameters for the specified parent
    ''' </summary>
    ''' <param name="ldt"></param>
    ''' <param name="itemId"></param>
    ''' <returns></returns>
    Public Overloads Shared Function GetScheduledTaskParameters(ByVal ldt As CaliberData.Data, ByVal itemId As Integer) As List(Of SchedulerItemParameter)
        ' itemId is passed as the @ItemID OleDb parameter, and the rows are mapped the same way as
        ' in GetScheduledTasks.
        Dim retObj As List(Of SchedulerItemParameter)
        Dim ds As DataSet
        Dim errMessage As String

        ds = New DataSet
        errMessage = ""

        retObj = New List(Of SchedulerItemParameter)
        Dim params As New List(Of System.Data.OleDb.OleDbParameter)
        params.Add(New System.Data.OleDb.OleDbParameter("@ItemID", itemId))
        If Not ldt.ExecuteSPFill("LoadScheduleTaskItemParams", params.ToArray, "si", ds, errMessage) Then
            Throw New Exception(errMessage)
        End If

        For Each eDR As DataRow In ds.Tables("si").Rows
            Dim newItem As New SchedulerItemParameter
            newItem.ID = eDR("ID")
            newItem.ParamValue = xNullFunctions.sNull(eDR("ParamValue"))
            newItem.ParamValue2 = xNullFunctions.sNull(eDR("ParamValue2"))
            newItem.ParentID = xNullFunctions.iNull(eDR("ParentID"))
            ' Rows marked IsDeleted are still returned; callers have to filter them out if needed.
            newItem.IsDeleted = xNullFunctions.bNull(eDR("IsDeleted"))
            If Not IsDBNull(eDR("TaskTypeID")) Then
                newItem.TaskTypeID = xNullFunctions.iNull(eDR("TaskTypeID"))
            End If
            If Not IsDBNull(eDR("ParamType")) Then
                newItem.ParamType = xNullFunctions.iNull(eDR("ParamType"))
            End If

            retObj.Add(newItem)
        Next

        Return retObj
    End Function

    ''' <summary>
    ''' Instantiates an IBankAccountProvider instance for the specified bank.
    ''' </summary>
    ''' <param name="bankId">The Id of the <see cref="Bank" /> to return the provider for.</param>
    ''' <param name="ldt">The Caliber DB connection.</param>
    ''' <param name="useCheckaltIntegration">Whether or not the CheckAlt integration should be used instead of using the regular bank integration.</param>
    ''' <returns></returns>
    Public Shared Function GetBankAccountProvider(bankId As Integer, ldt As CaliberData.Data, Optional useCheckaltIntegration As Boolean = False) As IBankAccountProvider
        ' Zero and negative IDs are rejected before any database work.
        If bankId <= 0 Then
            Throw New ArgumentException("bankId")
        End If

        Dim bankInfo As Bank = GetBank(bankId, ldt)

        If bankInfo Is Nothing Then
            Throw New Exception("Unable to load bank for the specified ID.")
        End If

        ' When the bank's partner has settings, the provider partner is found from ProviderId and
        ' gets the settings attached. Its BankPartner is then loaded from IntegrationPartnerId.
        ' Without settings, the partner is loaded directly and Settings and BankPartner are not
        ' assigned here.
        Dim bankSettings As Integrations.Models.IntegrationPartnerSettings = GetIntegrationPartnerSettings(bankInfo.IntegrationPartnerID, ldt)
        Dim providerPartner As IntegrationPartner

        If bankSettings IsNot Nothing Then
            providerPartner = GetIntegrationPartner(bankSettings.ProviderId)
            providerPartner.Settings = bankSettings
            providerPartner.BankPartner = GetIntegrationPartner(bankSettings.IntegrationPartnerId)
        Else
            providerPartner = GetIntegrationPartner(bankInfo.IntegrationPartnerID)
        End If

        ' This branch builds a BisClient whose name depends on whether the bank partner's ID is
        ' 12. It reads BankPartner, so it relies on the settings branch above having set that
        ' property.
        If useCheckaltIntegration Then
            Dim caliberCred = New ApiCredential(providerPartner.ClientId, providerPartner.ClientSecret)
            Dim bankCred = GetBankCredential(providerPartner.BankPartner)
            Return New BisClient(providerPartner.BaseUrl, If(providerPartner.BankPartner.IntegrationPartnerID = 12, "CheckAltSftp", "CheckAlt"), caliberCred, bankCred)
        End If

        ' Only provider ID 4 produces a client, named from Settings.BankName; any other ID throws
        ' NotImplementedException.
        Select Case providerPartner.IntegrationPartnerID
            Case 4
                Dim caliberCred = New ApiCredential(providerPartner.ClientId, providerPartner.ClientSecret)
                Dim bankCred = GetBankCredential(providerPartner.BankPartner)
                Return New BisClient(providerPartner.BaseUrl, providerPartner.Settings.BankName, caliberCred, bankCred)
            Case Else
                Throw New NotImplementedException()
        End Select
    End Function

    ''' <summary>
    ''' Retrieves bank credential for the specified bank.
    ''' </summary>
    ''' <param name="bankPartner">The IntegrationPartner instance for the bank.</param>
    ''' <returns></returns>
    Private Shared Function GetBankCredential(bankPartner As IntegrationPartner) As ApiCredential
        ' The credential type depends on the bank partner ID: 6 and 7 go to their token helpers, 9
        ' wraps the stored token directly, and any other ID gets an empty credential.
        Dim retObj As ApiCredential

        Select Case bankPartner.IntegrationPartnerID
            Case 6
                retObj = GetTruistToken(bankPartner)
            Case 7
                retObj = GetVelberelToken(bankPartner)
            Case 9
                retObj = New ApiCredential(bankPartner.Token)
            Case Else
                retObj = New ApiCredential("")
        End Select

        Return retObj
    End Function

    ''' <summary>
    ''' Retrieves authentication credentials for Truist.
    ''' </summary>
    ''' <param name="bankPartner">The IntegrationPartner instance for Truist.</param>
    ''' <returns></returns>
    Private Shared Function GetTruistToken(bankPartner As IntegrationPartner) As ApiCredential
        ' The stored token is exchanged for an access token, so an empty stored token stops here
        ' with a message about where to authorize the connection.
        If String.IsNullOrWhiteSpace(bankPartner.Token) Then
            Throw New Exception("Caliber is not authorized to access Truist. Allow Caliber to connect with the bank on Accounting => Setup => Master Bank List.")
        End If

        Dim response = New TruistClient(bankPartner).GetTokenAsync(bankPartner.Token)

        ' A new refresh token from the response replaces the stored one and is saved right away,
        ' so the next exchange uses the current token. If none comes back, the old token is kept.
        If Not String.IsNullOrWhiteSpace(response.RefreshToken) Then
            bankPartner.Token = response.RefreshToken
            SaveIntegrationPartner(bankPartner, Globals.DT)
        End If

        Return New ApiCredential(response.AccessToken)
    End Function

    ''' <summary>
    ''' Retrieves authentication credentials for VELBEREL.
    ''' </summary>
    ''' <param name="bankPartner">The IntegrationPartner instance for VELBEREL.</param>
    ''' <returns></returns>
    Private Shared Function GetVelberelToken(bankPartner As IntegrationPartner) As ApiCredential
        ' No stored token is read here; the client gets the token from the partner data it was
        ' built with.
        Dim response = New VelberelClient(bankPartner).GetTokenAsync()

        Return New ApiCredential(response.AccessToken)
    End Function

    ''' <summary>
    ''' Retrieves the description attribute for an enumeration constant
    ''' </summary>
    ''' <param name="EnumConstant"></param>
    ''' <returns></returns>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As [Enum]) As String
        ' Looks up the enum field whose name matches the constant. It returns the first
        ' DescriptionAttribute text, or the plain name when the field has no attribute. For
        ' example, a member without [Description] returns the same as ToString().
        Dim fi As Reflection.FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        Dim aattr As DescriptionAttribute() = CType(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())

        If aattr.Length > 0 Then
            Return aattr(0).Description
        Else
            Return EnumConstant.ToString()
        End If

    End Function

    Public Shared Function LoadUnitAccount(unitAccountId As Integer) As UnitAccount
        Dim retObj As UnitAccount = Nothing
        Dim ds As DataSet
        Dim executeStatement As String
        Dim errMessage As String

        ds = New DataSet
        errMessage = ""

        ' Runs through the shared DT connection, and errors are detected by a non-empty errMessage
        ' instead of a return value.
        executeStatement = "EXEC LoadUnitAccount " & xNullFunctions.iNull(unitAccountId)

        DT.SelectFill(executeStatement, "UA", ds, errMessage)
        If Not String.IsNullOrEmpty(errMessage) Then
            Throw New Exception(errMessage)
        End If

        ' Only the first row is used. With no rows the method returns Nothing.
        For Each eDR In ds.Tables("UA").Rows
            retObj = New UnitAccount(eDR)
            Exit For
        Next

        Return retObj
    End Function

    Public Shared Function GetBankAccountFromARTransactionId(Id As Integer) As String
        Dim retObj As String = ""
        Dim statement As String
        Dim errorMessage As String

        ' Joins the AR transaction to its debit account and returns that account's
        ' BankAccountNumber; retObj starts as an empty string.
        statement = "SELECT BankAccountNumber FROM dbo.Accounts A INNER JOIN dbo.ARTransactions B ON A.AccountID = B.DebitAccountID AND B.ARTransactionID = " & xNullFunctions.iNull(Id)
        errorMessage = ""

        DT.SelectScalarString(statement, retObj, errorMessage)
        If Not String.IsNullOrEmpty(errorMessage) Then
            Throw New Exception(errorMessage)
        End If

        Return retObj
    End Function

    ''' <summary>
    ''' Holds two indexes over the same UnitAccount objects, one by current account number and one
    ''' by prior account number.
    ''' </summary>
    Public Class UnitAccountLookup
        Private ReadOnly _byAccountNumber As Dictionary(Of String, UnitAccount)
        Private ReadOnly _byPriorAccountNumber As Dictionary(Of String, UnitAccount)

        Public Sub New()
            _byAccountNumber = New Dictionary(Of String, UnitAccount)
            _byPriorAccountNumber = New Dictionary(Of String, UnitAccount)
        End Sub

        ''' <summary>
        ''' Empty or Nothing keys are skipped, and on a duplicate key the first account added is
        ''' kept. One account can therefore be reachable by both keys, by one, or by neither.
        ''' </summary>
        Friend Sub Add(accountNumber As String, priorAccountNumber As String, ua As UnitAccount)
            If Not String.IsNullOrEmpty(accountNumber) AndAlso Not _byAccountNumber.ContainsKey(accountNumber) Then
                _byAccountNumber.Add(accountNumber, ua)
            End If
            If Not String.IsNullOrEmpty(priorAccountNumber) AndAlso Not _byPriorAccountNumber.ContainsKey(priorAccountNumber) Then
                _byPriorAccountNumber.Add(priorAccountNumber, ua)
            End If
        End Sub

        ''' <summary>
        ''' The current account number is tried first, and the prior number only when the current
        ''' one is empty or not indexed. For example, Find("A1", "P9") with only "P9" indexed
        ''' returns the account added with prior number "P9".
        ''' </summary>
        Public Function Find(accountNumber As String, priorAccountNumber As String) As UnitAccount
            Dim found As UnitAccount = Nothing

            If Not String.IsNullOrEmpty(accountNumber) AndAlso _byAccountNumber.TryGetValue(accountNumber, found) Then
                Return found
            ElseIf Not String.IsNullOrEmpty(priorAccountNumber) AndAlso _byPriorAccountNumber.TryGetValue(priorAccountNumber, found) Then
                Return found
            Else
                Return Nothing
            End If
        End Function
    End Class

End Class

''' <summary>
''' ToString returns the company name, so list and combo controls that display items through
''' ToString show the name.
''' </summary>
Public Class CompanyHomeObject
    ''' <summary>
    ''' Starts as an empty string, so ToString does not return Nothing before a name is set.
    ''' </summary>
    Private mCompanyName As String = ""

    Public Property CompanyName() As String
        Get
            Return Me.mCompanyName
        End Get
        Set(ByVal value As String)
            Me.mCompanyName = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return Me.mCompanyName
    End Function

End Class
