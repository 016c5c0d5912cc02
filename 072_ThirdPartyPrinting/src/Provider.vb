' Abstract base for third-party printing providers, plus a per-assignment provider option. A
' provider gets its identity fields from a database row and exposes overridable hooks for account
' loading, order status and job-type filtering; the base versions do nothing or report success.
' ProviderOption reads one option row, splits its comma-separated list of allowed values, and
' writes the chosen value back through a stored procedure.
#Region "Imports"
Imports AlmeVo
#End Region

''' <summary>
''' Subclasses must supply PrinterProvider; every other overridable member defaults to a no-op or
''' True, so a subclass overrides only what its service supports.
''' </summary>
Public MustInherit Class Provider

#Region "Accessors"
	Public MustOverride ReadOnly Property PrinterProvider As AlmeVo.Enums.PrintingProviders


	Public Overridable Property PrinterID() As Integer
	Public Property Name() As String
	Public Property URL() As String
	Public Property SignUpLink() As String
	Public Overridable Property AccountInfo() As Object
#End Region

	Public Sub New()

	End Sub
	''' <summary>
	''' The row must carry PrinterID, Name, URL and SignUpLink columns, because the DataRow indexer
	''' throws on a missing column name.
	''' </summary>
	Public Sub New(ByVal dr As DataRow)
		Me.PrinterID = xNullFunctions.iNull(dr("PrinterID"), , True)
		Me.Name = xNullFunctions.sNull(dr("Name"), , True)
		' Each provider keeps the URL from its own row.
		Me.URL = xNullFunctions.sNull(dr("URL"), , True)
		Me.SignUpLink = xNullFunctions.sNull(dr("SignUpLink"), , True)
	End Sub

	Public Overrides Function ToString() As String
		Return Name
	End Function

	Public Overridable Sub LoadAccountInformation()

	End Sub

	''' <summary>
	''' The default returns True and leaves Status and eMsg as the caller passed them.
	''' </summary>
	Public Overridable Function GetOrderStatus(ByVal printorder As Object, ByVal OrderNumber As String, ByRef Status As String, ByRef eMsg As String) As Boolean
		Return True
	End Function

	Public Overridable Function ContainOptions(ByVal printJobType As Assignment.PrintJobTypes) As Boolean
		Return True
	End Function

	Public Overridable Function IsThisProviderAllowedByJobType(ByVal printJobType As Assignment.PrintJobTypes) As Boolean
		Return True
	End Function

End Class

Public Class ProviderOption
	Public Property OptionID() As Integer
	Public Property Name() As String
	Public Property PossibleValueString() As String
	''' <summary>
	''' Rebuilt on every read, so changes to PossibleValueString show at once; for example "Black,
	''' Color ,Duplex" yields "Black", "Color" and "Duplex" with the spaces trimmed.
	''' </summary>
	Public ReadOnly Property PossibleValues() As List(Of String)
		Get
               Dim arVals() As String = PossibleValueString.Split(","c)
               Dim list As New List(Of String)
               For i As Integer = 0 To arVals.Length - 1
                   list.Add(arVals(i).Trim)
               Next
               Return list
           End Get
	End Property
	Public Property DefaultValue() As String
	Public Property Value() As String

	Public Sub New()

	End Sub
	Public Sub New(ByVal dr As DataRow)
		Me.OptionID = xNullFunctions.iNull(dr("OptionID"), , True)
		Me.Name = xNullFunctions.sNull(dr("Name"), , True)
		Me.PossibleValueString = xNullFunctions.sNull(dr("PossibleValues"), , True)
		Me.DefaultValue = xNullFunctions.sNull(dr("DefaultValue"), , True)
		' An empty stored Value falls back to DefaultValue, so a freshly assigned option starts at
		' its default.
		Me.Value = IIf(xNullFunctions.sNull(dr("Value"), , True) <> "", xNullFunctions.sNull(dr("Value"), , True), Me.DefaultValue)
	End Sub

	''' <summary>
	''' Sends assignment ID, option ID and value in one EXEC statement; any text returned in eMsg is
	''' raised as an Exception.
	''' </summary>
	Public Sub Save(AssignID As Integer)
		Dim eMsg As String = ""
		Dim sSQL As String = ""
		sSQL = "EXEC TPP_SaveAssignedOption " & xNullFunctions.iNull(AssignID, 1, True) & ", " & xNullFunctions.iNull(Me.OptionID, 1, True) & ", " & xNullFunctions.sNull(Me.Value, 1, True)
		DT.ExecuteSQL(sSQL, eMsg, Nothing)
		If eMsg <> "" Then Throw New Exception(eMsg)
	End Sub
End Class

#Region "Services"


#End Region
