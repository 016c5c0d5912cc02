' Models saved report settings: ReportParam is one typed option value for a report in a client's
' report group, and ChildReportGroup is one report placed in a group that carries a list of
' ReportParam objects. Both are filled from a DataRow or in code, and both write themselves back
' through stored procedures whose OleDb parameter arrays they build. SaveChildReport writes the
' report's group row and reads its ReportGroupReportID back from an output parameter.
' SaveReportParams looks that ID up for the client, clears the stored params and saves the list
' against it. ReportComboObj pairs an ID and text with a Tag that DGSorter reads as a
' ChildReportGroup.
Imports AlmeVo
Imports SharedObjects

''' <summary>
''' One stored option for a report: ParamType says which option it is and ParamValue holds its value
''' as text, scoped by client, report, group and report-group-report row.
''' </summary>
Public Class ReportParam
	Private mReportID As Integer = 0
	Private mReportGroupID As Integer = 0

	Private mClientID As Integer = 0
       ''' <summary>
       ''' With no initializer this starts at 0, which is ByCostCenter.
       ''' </summary>
       Private mParamType As ParamTypes

	Private mParamValue As String = ""

	''' <summary>
	''' Stays 0 when loaded from a row without a ReportGroupReportsID column, and Save does not send
	''' this field but the ID passed to it.
	''' </summary>
	Private mReportGroupReportsID As Integer = 0

#Region "Properties"
	Public Property ReportID() As Integer
		Get
			Return mReportID
		End Get
		Set(ByVal Value As Integer)
			mReportID = Value
		End Set
	End Property

	Public Property ReportGroupID() As Integer
		Get
			Return mReportGroupID
		End Get
		Set(ByVal Value As Integer)
			mReportGroupID = Value
		End Set
	End Property

	Public Property ClientID() As Integer
		Get
			Return mClientID
		End Get
		Set(ByVal Value As Integer)
			mClientID = Value
		End Set
	End Property

	Public Property ParamType() As ParamTypes
		Get
			Return mParamType
		End Get
		Set(ByVal Value As ParamTypes)
			mParamType = Value
		End Set
	End Property

	Public Property ParamValue() As String
		Get
			Return mParamValue
		End Get
		Set(ByVal Value As String)
			mParamValue = Value
		End Set
	End Property

	Public Property ReportGroupReportsID() As Integer
		Get
			Return mReportGroupReportsID
		End Get
		Set(ByVal Value As Integer)
			mReportGroupReportsID = Value
		End Set
	End Property
#End Region

	''' <summary>
	''' ReportID, ReportGroupID, ClientID, ParamType and ParamValue must be columns of the row or
	''' DataRow indexing throws an ArgumentException, while ReportGroupReportsID is read only when
	''' present.
	''' </summary>
	Public Sub New(ByVal dr As DataRow)
           mReportID = xNullFunctions.iNull(dr("ReportID"), 0, True)
           mReportGroupID = xNullFunctions.iNull(dr("ReportGroupID"), 0, True)
           mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
           ' The integer goes straight into the enum field, so a stored number with no named
           ' member is kept as its raw value.
           mParamType = xNullFunctions.iNull(dr("ParamType"), 0, True)
           mParamValue = xNullFunctions.sNull(dr("ParamValue"), 0, True)
		If dr.Table.Columns.Contains("ReportGroupReportsID") Then
               mReportGroupReportsID = xNullFunctions.iNull(dr("ReportGroupReportsID"), 0, True)
		End If
	End Sub

	''' <summary>
	''' Leaves every field at its default, for params built in code such as the Landscape param in
	''' SaveReportParams.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Writes this param through SaveReportParam, using iReportGroupReportsID rather than the
	''' ReportGroupReportsID property as the row link; returns False if the call fails or throws,
	''' and on an exception erMsg gets its message.
	''' </summary>
	Public Function Save(ByVal iReportGroupReportsID As Integer, ByRef erMsg As String) As Boolean
		Try
			If Not DT.ExecuteSP("[SaveReportParam]", LoadDBParams(iReportGroupReportsID), erMsg) Then Return False

		Catch ex As Exception
			erMsg = ex.Message
			Return False
		End Try

		Return True
	End Function

	''' <summary>
	''' OleDb binds parameters by position, not by name, so the order of these adds must match the
	''' procedure's parameter list.
	''' </summary>
	Private Function LoadDBParams(ByVal iReportGroupReportsID As Integer) As System.Data.OleDb.OleDbParameter()
		Dim arPars As ArrayList = New ArrayList
		arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
		arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mReportID, "@ReportID", ParameterDirection.Input, 0))
		arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mReportGroupID, "@ReportGroupID", ParameterDirection.Input, 0))
		' The enum goes out as its integer, so the numbers in ParamTypes are what the database
		' stores.
		arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mParamType, "@ParamType", ParameterDirection.Input, 0))
		arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mParamValue, "@ParamValue", ParameterDirection.Input, 0))
           ' The current user's RefID from gUsr is sent with every saved param.
           arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
		arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, iReportGroupReportsID, "@ReportGroupReportsID", ParameterDirection.Input, 0))

		' Passing the element type to ToArray gives a typed OleDbParameter array instead of an
		' Object array.
		Return CType(arPars.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
	End Function

	Public Enum ParamTypes
		ByCostCenter = 0
		PostingCodeComboObjID = 1
		CostCenterID = 2
		Landscape = 3
		ExcludeOptOut = 4
		VarianceType = 5
		AccountName = 6
		AccountID = 7
		ZeroBalances = 8
		DONOTUSE = 9
		RemoveVoids = 10
		TAcctID = 11
		APAgingDateType = 12
		PELRAVELSecondaryBudgetID = 13
		CostCenterName = 14
		GLSources = 15
		PageBreakByCostCenter = 16
		UseProcessDateInstead = 17
           LetterViolation = 18
           LetterMaint = 19
           LetterArc = 20
           Letterdel = 21
           LetterMisc = 22
           LetterShowUnitNum = 23
           LetterShowLotNum = 24
           LetterShowAddr2 = 25
           LetterStatements = 26
           BankStatements = 27
           ReconReports = 28
           ShowCount = 29
           IncludeAllGLAccounts = 30
           PELRAVELProjectedBudgetID = 31
           IncludeCurrentYear = 32
           NumberOfPriorYears = 33
           CheckRegisterIncludeAttachments = 34
           CheckRegisterIncludeSummary = 35
           CheckRegisterShowVoids = 36
           ShowPCSummary = 37
           KBIncludeViolations = 38
           KBIncludeWorkOrders = 39
           KBIncludeInactive = 40
           KBShowAllTime = 41
           CheckRegisterIncludeCheckImages = 42
           FullCheckRegisterSingleAccountIncludeAttachments = 43
           FullCheckregisterSingleAccountIncludeSummary = 44
           FullCheckRegisterSingleAccountShowVoids = 45
           ShowGLIDs = 46
           BankReconciliationIncludeAttachments = 47
           ACHReportRecurring = 48
           ACHReportOneTime = 49
           ACHReportManual = 50
           ACHReportActive = 51
           ACHReportInactive = 52
           StatusBypassed = 53
           ShowRequiredAction = 54
           IncludePictures = 55
           ShowOnlyLatestAction = 56
           ShowNonBoardOK = 57
           InvoicedValue = 58
           AssignedToValue = 59
           CategoryID = 60
           ItemID = 61
           InspectorID = 62
           VendorID = 63
           DateFromOption = 64
           StatusAwaitingPrinting = 65
           StatusOpenIssues = 66
           StatusPastDueIssues = 67
           StatusMonitoredItems = 68
           StatusServiceRequests = 69
           StatusClosedIssues = 70
           StatusAll = 71
           ''' <summary>
           ''' From here on members have no explicit value and each takes one more than the member
           ''' before, so VPStatusAll is 72, VPOpenViolations 73 and VPShowRequiredAction 88, and
           ''' inserting a member anywhere below 71 shifts every later stored meaning.
           ''' </summary>
           VPStatusAll   'these Apply to actions statuses
           VPOpenViolations
           VPPastDueViolations
           VPMonitoredItems
           VPCloseViolations
           VPDateSelectionParameters
           VPAwaitingPrinting
           VPShowOnlyVIolationEtc
           VPInspectorID
           VPCategoryID
           VPItemID
           VPShowNonBoardOK
           VPIncludePictures
           VPShowLatestAction
           VPShowLastStatusChange
           VPShowActionPerson
           VPShowRequiredAction
           CondensedCurrencyFormat

           ''' <summary>
           ''' Blank lines do not affect the count: CondensedCurrencyFormat is 89, so these three
           ''' are 90 to 92.
           ''' </summary>
           ARPShowCalUserEntries
           ARPShowHomeOwnerEntries
           ARPShowNonBoardMemberOkNotes

           ARPArchitecturalProcessID
           ARPFilterByRequestType
           ARPPrimarySatuses
           ARPRequestTypes
           ARPStages

           ShowHideInactiveGLAccounts

           ApUseUniqueClientIdFormat

           AllDates

           SortOrder

           ''' <summary>
           ''' These three are 102 to 104.
           ''' </summary>
           BoardPacketMaintenanceDateFromOption
           BoardPacketViolationDateFromOption
           BoardPacketArchitecturalDateFromOption
           ' Flags the mass report generator (061) reads: rows of these types are not passed on as options.
           User
           ''' <summary>
           ''' TotParam is 106, one past User at 105, and both move up whenever a member is inserted
           ''' above them.
           ''' </summary>
           TotParam
       End Enum
End Class

''' <summary>
''' One report within a report group, with its display position, alias and ReportParam list;
''' ReportGroupReportID links it and its params to the stored group row.
''' </summary>
Public Class ChildReportGroup
	'multiple reports for one row 
	Private mReportGroupReportID As Integer = 0
	Private mReportID As Integer = 0
	Private mText As String = ""
	Private mDisplayOrder As Integer = 0
	''' <summary>
	''' Created on first read by the ReportParams getter.
	''' </summary>
	Private mARReportParams As ArrayList
	''' <summary>
	''' Held as Integer and converted to and from Enums.ReportTypes by the ReportType property.
	''' </summary>
	Private mReportType As Integer = 0
	''' <summary>
	''' Neither constructor sets this, so it starts False; SaveReportParams stores it as a separate
	''' param only when True.
	''' </summary>
	Private mLandscape As Boolean = False
	Private mReportGroupID As Integer = 0
	Private mAlias As String = ""

       ''' <summary>
       ''' Builds an unsaved report of a given type for a group; ReportGroupReportID stays 0 until
       ''' SaveChildReport or CheckMyClientID fills it in.
       ''' </summary>
       Public Sub New(ByVal rt As Enums.ReportTypes, ByVal iReportGroupID As Integer)
           mReportType = rt
           mReportGroupID = iReportGroupID
       End Sub

       ''' <summary>
       ''' ReportGroupReportsID and Alias are optional columns, while ReportID, DisplayIndex,
       ''' ReportTypeID and ReportGroupID must exist or indexing throws; Text is reset to empty and
       ''' no params are loaded from the row.
       ''' </summary>
       Public Sub New(ByVal dr As DataRow)
           If dr.Table.Columns.Contains("ReportGroupReportsID") Then
               mReportGroupReportID = xNullFunctions.iNull(dr("ReportGroupReportsID"), 0, True)
           End If
           mReportID = xNullFunctions.iNull(dr("ReportID"), 0, True)
           mText = ""
           ' DisplayIndex becomes DisplayOrder, the key both sorters use and the value saved back
           ' as @DisplayIndex.
           mDisplayOrder = xNullFunctions.iNull(dr("DisplayIndex"), 0, True)
           mReportType = xNullFunctions.iNull(dr("ReportTypeID"), 0, True)
           mReportGroupID = xNullFunctions.iNull(dr("ReportGroupID"), 0, True)
           If dr.Table.Columns.Contains("Alias") Then
               mAlias = xNullFunctions.sNull(dr("Alias"), 0, True)
           End If
       End Sub

       Public Property ReportGroupReportID() As Integer
           Get
               Return mReportGroupReportID
           End Get
           Set(ByVal Value As Integer)
               mReportGroupReportID = Value
           End Set
       End Property

       Public Property ReportType() As Enums.ReportTypes
           Get
               Return mReportType
           End Get
           Set(ByVal Value As Enums.ReportTypes)
               mReportType = Value
           End Set
       End Property

       Public Property ReportParams() As ArrayList
           Get
               ' The getter never returns Nothing: a missing list, including one cleared through
               ' the setter, is replaced by a new empty list, so callers can add to it directly.
               If mARReportParams Is Nothing Then
                   mARReportParams = New ArrayList
               End If
               Return mARReportParams
           End Get
           Set(ByVal Value As ArrayList)
               mARReportParams = Value
           End Set
       End Property

       Public Property ReportID() As Integer
           Get
               Return mReportID
           End Get
           Set(ByVal Value As Integer)
               mReportID = Value
           End Set
       End Property

       Public Property Text() As String
           Get
               Return mText
           End Get
           Set(ByVal Value As String)
               mText = Value
           End Set
       End Property

       Public Property DisplayOrder() As Integer
           Get
               Return mDisplayOrder
           End Get
           Set(ByVal Value As Integer)
               mDisplayOrder = Value
           End Set
       End Property

       Public Property Landscape() As Boolean
           Get
               Return mLandscape
           End Get
           Set(ByVal Value As Boolean)
               mLandscape = Value
           End Set
       End Property

       Public Property ReportGroupID() As Integer
           Get
               Return mReportGroupID
           End Get
           Set(ByVal Value As Integer)
               mReportGroupID = Value
           End Set
       End Property

       ''' <summary>
       ''' DisplayName reads and writes the alias field, not Text.
       ''' </summary>
       Public Property DisplayName() As String
           Get
               Return mAlias
           End Get
           Set(ByVal Value As String)
               mAlias = Value
           End Set
       End Property

       ''' <summary>
       ''' A Stack enumerates last-in first-out, so Reverse restores push order: ClientID,
       ''' ReportGroupReportsID, UserID, the positional order OleDb binds.
       ''' </summary>
       Private Function CheckClientParams(ByVal iClientID As Integer) As System.Collections.Generic.IEnumerable(Of OleDb.OleDbParameter)
           Dim pars As New System.Collections.Generic.Stack(Of System.Data.OleDb.OleDbParameter)
           pars.Push(BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input, 0))
           pars.Push(BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, Me.mReportGroupReportID, "@ReportGroupReportsID", ParameterDirection.Input, 0))
           pars.Push(BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
           Return pars.Reverse
       End Function

       ''' <summary>
       ''' Asks CheckReportGroupReportClientID for this client's row ID. A result above 0 replaces
       ''' mReportGroupReportID, so a lookup of 57 with a current ID of 0 leaves 57, while 0 or less
       ''' keeps the current ID. Returns False only when the call fails or throws.
       ''' </summary>
       Private Function CheckMyClientID(ByVal iClientID As Integer, ByRef erMsg As String) As Boolean
           Try
               Dim iRGRID As Integer = 0
               If Not DT.ExecuteSPScalarInteger("[CheckReportGroupReportClientID]", CheckClientParams(iClientID).ToArray, iRGRID, erMsg) Then Return False
               If iRGRID > 0 Then
                   mReportGroupReportID = iRGRID
                   Return True
               Else
                   Return True
               End If
           Catch ex As Exception
               erMsg = ex.ToString
               Return False
           End Try
       End Function

       ''' <summary>
       ''' Identifies the stored params to clear by client, report, group and ReportGroupReportID,
       ''' in that positional order.
       ''' </summary>
       Private Function DeleteParams(ByVal iClientID As Integer) As System.Data.OleDb.OleDbParameter()
           Dim arPars As ArrayList = New ArrayList
           arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input, 0))
           arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mReportID, "@ReportID", ParameterDirection.Input, 0))
           arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mReportGroupID, "@ReportGroupID", ParameterDirection.Input, 0))
           arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mReportGroupReportID, "@ReportGroupReportID", ParameterDirection.Input, 0))
           Return CType(arPars.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
       End Function

       ''' <summary>
       ''' Replaces this client's stored params for the report: resolve the row ID, delete the
       ''' existing params, then save the list and the Landscape flag; each step runs only after the
       ''' previous one succeeds, and the first failure returns False.
       ''' </summary>
       Public Function SaveReportParams(ByVal iClientID As Integer, ByRef erMsg As String) As Boolean
           Try
               If Not CheckMyClientID(iClientID, erMsg) Then Return False
               ' Deleting before saving keeps params dropped from the list from staying stored,
               ' and it uses the ID CheckMyClientID may have just set.
               If Not DT.ExecuteSP("[DeleteClientReportParams]", DeleteParams(iClientID), erMsg) Then Return False
               For Each rp As ReportParam In ReportParams
                   ' Each param gets this report's group and row IDs before saving, overriding
                   ' what it was loaded with, while its ClientID and ReportID are left unchanged.
                   rp.ReportGroupID = mReportGroupID
                   rp.ReportGroupReportsID = mReportGroupReportID
                   If Not rp.Save(mReportGroupReportID, erMsg) Then Return False
               Next
               ' Landscape is not kept in ReportParams but written as an extra param, so a False
               ' value leaves no Landscape row after the delete above.
               If mLandscape Then
                   Dim rpLand As New ReportParam
                   With rpLand
                       .ClientID = iClientID
                       .ParamType = ReportParam.ParamTypes.Landscape
                       ' Assigning the Boolean to the String property stores its text form, here
                       ' True.
                       .ParamValue = mLandscape
                       .ReportID = mReportID
                       .ReportGroupID = mReportGroupID
                   End With
                   If Not rpLand.Save(mReportGroupReportID, erMsg) Then
                       Return False
                   End If
               End If
           Catch ex As Exception
               erMsg = ex.Message
               Return False
           End Try
           Return True
       End Function

       Private Function SaveChildDBParams(ByVal iClientID As Integer, ByVal bIsDeleted As Boolean, ByVal bIsRemoved As Boolean) As System.Data.OleDb.OleDbParameter()
           Dim arPars As ArrayList = New ArrayList
           arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.mReportGroupReportID, "@ReportGroupReportID", ParameterDirection.Input, 0))
           arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.mReportGroupID, "@ReportGroupID", ParameterDirection.Input, 0))
           arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.mReportID, "@ReportID", ParameterDirection.Input, 0))
           arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input, 0))
           arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.mDisplayOrder, "@DisplayIndex", ParameterDirection.Input, 0))
           ' Removed goes in before IsDeleted even though the arguments arrive the other way
           ' round, and since OleDb binds by position this array order is what the procedure
           ' receives.
           arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, bIsRemoved, "@Removed", ParameterDirection.Input, 0))
           arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, bIsDeleted, "@IsDeleted", ParameterDirection.Input, 0))
           arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
           arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, Me.mAlias, "@Alias", ParameterDirection.Input, 0))
           arPars.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
           Return CType(arPars.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
       End Function

       Public Function SaveChildReport(ByVal iClientID As Integer, ByVal bDeleted As Boolean, ByVal bIsRemoved As Boolean, ByRef erMsg As String) As Boolean
           Try
               Dim spars As System.Data.OleDb.OleDbParameter() = Me.SaveChildDBParams(iClientID, bDeleted, bIsRemoved)
               ' The array is kept in a variable so the output @NewID can be read from it after
               ' the call.
               If Not DT.ExecuteSP("[SaveReportGroupReport]", spars, erMsg) Then Return False
               'grab new id
               mReportGroupReportID = xNullFunctions.iNull(spars(spars.Length - 1).Value, 0, True)
           Catch ex As Exception
               erMsg = ex.ToString
               Return False
           End Try
           Return True
       End Function
   End Class

   ''' <summary>
   ''' Pairs an ID and display text with a Tag of any type; DGSorter expects that Tag to be a
   ''' ChildReportGroup when grid rows carry this object.
   ''' </summary>
   Public Class ReportComboObj
       Private miID As Integer
       Private mText As String
       Private mTag As Object
       Private mReportType As Enums.ReportTypes

       ''' <summary>
       ''' Leaves Tag as Nothing, so a grid row holding such an object compares equal to every other
       ''' row in DGSorter.
       ''' </summary>
       Public Sub New(ByVal iID As Integer, ByVal sText As String)
           miID = iID
           mText = sText
       End Sub

       Public Sub New(ByVal iID As Integer, ByVal sText As String, ByVal oTag As Object)
           miID = iID
           mText = sText
           mTag = oTag
       End Sub

       Public Property Tag() As Object
           Get
               Return mTag
           End Get
           Set(ByVal Value As Object)
               mTag = Value
           End Set
       End Property

       Public Property ID() As Integer
           Get
               Return miID
           End Get
           Set(ByVal Value As Integer)
               miID = Value
           End Set
       End Property

       Public Property Text() As String
           Get
               Return mText
           End Get
           Set(ByVal Value As String)
               mText = Value
           End Set
       End Property

       ''' <summary>
       ''' Neither constructor sets this, so it holds the enum's zero value until assigned.
       ''' </summary>
       Public Property ReportType() As Enums.ReportTypes
           Get
               Return mReportType
           End Get
           Set(ByVal Value As Enums.ReportTypes)
               mReportType = Value
           End Set
       End Property

       ''' <summary>
       ''' List and combo controls show an item's ToString, so they display this object's Text.
       ''' </summary>
       Public Overrides Function ToString() As String
           Return mText
       End Function

   End Class
