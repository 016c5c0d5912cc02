' Produces an HTML table of bank accounts filtered by client and bank ID lists and by two
' inclusion flags. The constructor normalises the ID lists. RunReport then passes them as
' table-valued inputs to a stored procedure that fills a BankAccounts table, and it can rewrite
' the ClientID column as formatted strings. RunHTMLReport hands that table to DataTableReport and
' keeps the resulting HTML. RunReport must run first, since RunHTMLReport reads the table it
' filled.
Imports CaliberData
Imports CommonClasses
Imports Common_Objects.Globals
Imports AlmeVo
Imports SharedObjects.Functions

Public Class ApBankAccountReport

#Region "Properties, Variables and Constructors"

    Inherits ReportBase

    Private cp As ConnectionParameters
    ''' <summary>
    ''' These hold the caller's own list when it is non-empty, so later changes the caller makes to
    ''' that list are seen here.
    ''' </summary>
    Private mClientIDS As New List(Of Integer)
    Private mBankIDS As New List(Of Integer)
    Private mDS As DataSet

    Private mShowInactiveClients As Boolean = False
    Private mShowTrainingClients As Boolean = False
    Private mUseUniqueClientFormat As Boolean = False

    Public Sub New(ByVal _cp As ConnectionParameters, ByVal sReportName As String, ByVal lClientIDS As List(Of Integer), ByVal lBankIDS As List(Of Integer), showInactiveClients As Boolean, showTrainingClients As Boolean, Optional useUniqueClientIdFormat As Boolean = False)
        MyBase.New(_cp, Enums.ReportTypes.ApBankAccountReport)
        cp = _cp
        ReportTitle = sReportName

        ' An empty list is replaced by a single 0, so the procedure always receives at least one
        ' row for each ID list.
        If lClientIDS.Count = 0 Then
            mClientIDS.Add(0)
        Else
            mClientIDS = lClientIDS
        End If

        If lBankIDS.Count = 0 Then
            mBankIDS.Add(0)
        Else
            mBankIDS = lBankIDS
        End If

        mShowInactiveClients = showInactiveClients
        mShowTrainingClients = showTrainingClients

        mUseUniqueClientFormat = useUniqueClientIdFormat
    End Sub

#End Region

#Region "Overrides"

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "ApBankAccountReport"
        End Get
    End Property

#End Region

#Region "Class Overrides"
    Public Overrides Function RunReport(ByRef eMsg As String) As Boolean
        Using LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
            Try
                mDS = New DataSet

                ' Each ID list is converted into a DataTable and keyed by the procedure's
                ' table-valued parameter name.
                Dim dict As New Dictionary(Of String, DataTable) From {
                    {"@ClientIDs", BuildIdIdListDatatable(mClientIDS)},
                    {"@BankIDs", BuildIdIdListDatatable(mBankIDS)}
                }

                ' Both flags are sent as Integer parameters.
                Dim args As OleDb.OleDbParameter() = New ArrayList() From {
                    AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mShowInactiveClients, "@InactiveClients", ParameterDirection.Input, 0),
                    AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mShowTrainingClients, "@TrainingClients", ParameterDirection.Input, 0)
                    }.ToArray(GetType(OleDb.OleDbParameter))

                ' The result set is loaded into mDS under the name BankAccounts, which the rest of
                ' this class looks up.
                If Not DT.ExecuteSPFillWithTableInputs(dict, args, "[RPT_MutualPayBankAccounts]", "BankAccounts", mDS, eMsg) Then Return False

                ' The column's data type cannot be changed once the table holds rows. So the
                ' integer column is renamed, a String column takes the original name, each row is
                ' converted, and the old column is dropped. A null ClientID would make CStr throw,
                ' and the catch below turns that into a failed report.
                If mUseUniqueClientFormat Then

                    'Rename clientID to TempClientID
                    Dim COLUMN_NAME_TEMP As String = "TempClientID"
                    mDS.Tables("BankAccounts").Columns("ClientID").ColumnName = COLUMN_NAME_TEMP
                    mDS.Tables("BankAccounts").Columns.Add(New DataColumn("ClientID", GetType(String)))

                    For Each row As DataRow In mDS.Tables("BankAccounts").Rows
                        'Cast integers into Veltalix Unique Client ID
                        row("ClientID") = BuildVeltalixUniqueClientId(CStr(row(COLUMN_NAME_TEMP)))
                    Next

                    'Remove temp client column
                    mDS.Tables("BankAccounts").Columns.Remove(COLUMN_NAME_TEMP)

                    'Move new client column to the left side of table
                    mDS.Tables("BankAccounts").Columns("ClientID").SetOrdinal(0)
                End If

                If Not RunHTMLReport(eMsg) Then Return False

            Catch ex As Exception
                eMsg = ex.Message
                Return False
            End Try

            Return True
        End Using
    End Function

    Public Overrides Function RunHTMLReport(ByRef eMsg As String) As Boolean
        Using LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
            Try
                ' Rendering is delegated entirely, with the report title and an empty subtitle.
                Dim rpt As New DataTableReport(cp, mDS.Tables("BankAccounts"), ReportTitle, "")

                If Not rpt.RunHTMLReport(eMsg) Then Return False

                ' The HTML is kept only after the delegated report succeeds; on failure mHTML is
                ' left untouched.
                mHTML = rpt.ReportHTML

            Catch ex As Exception
                eMsg = ex.Message
                Return False
            End Try

            Return True
        End Using
    End Function

#End Region

End Class
