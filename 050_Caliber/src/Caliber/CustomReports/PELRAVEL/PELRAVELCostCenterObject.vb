' Holds one cost center's ID, name, actual and budget starting balances, two untyped lists, and
' two PELRAVELPrimaryType values created with the labels "Expense" and "Reserve Expense". Every
' member is a plain get/set property with no validation or computation. Each field starts with a
' value, so a new instance returns 0, an empty name and empty lists rather than Nothing until a
' setter replaces them.
Namespace Caliber.CustomReports.PELRAVEL

	Public Class PELRAVELCostCenterObject
	#Region "Variables"
		Private mCostCenterID As Integer = 0
		Private mCostCenterName As String = ""
		''' <summary>
		''' Created per instance, so each cost center owns separate lists; the getter returns this
		''' same list object, so callers can add to it in place.
		''' </summary>
		Private mARSummaryObjects As New ArrayList()
		Private mARDateRanges As New ArrayList()
		''' <summary>
		''' Each instance builds its own primary types, passing the label to the constructor;
		''' assigning through the property swaps in the caller's object instead.
		''' </summary>
		Private mExpense As New PELRAVELPrimaryType("Expense")
		Private mReserveExpense As New PELRAVELPrimaryType("Reserve Expense")
		Private mActualStartingBalance As Decimal = 0
		Private mBudgetStartingBalance As Decimal = 0
	#End Region 'Variables

	#Region "Constructor"
		Public Sub New()
		End Sub

		''' <summary>
		''' Only the ID and name are set here; the balances stay 0, and the lists and primary types
		''' keep their field initialisers.
		''' </summary>
		Public Sub New(ccID As Integer, ccName As String)
			mCostCenterID = ccID
			mCostCenterName = ccName
		End Sub

	#End Region 'Constructor

	#Region "Properties"
		Public Property ActualStartingBalance() As Decimal
			Get
				Return mActualStartingBalance
			End Get
			Set(value As Decimal)
				mActualStartingBalance = value
			End Set
		End Property
		Public Property BudgetStartingBalance() As Decimal
			Get
				Return mBudgetStartingBalance
			End Get
			Set(value As Decimal)
				mBudgetStartingBalance = value
			End Set
		End Property
		Public Property CostCenterID() As Integer
			Get
				Return mCostCenterID
			End Get
			Set(value As Integer)
				mCostCenterID = value
			End Set
		End Property
		Public Property CostCenterName() As String
			Get
				Return mCostCenterName
			End Get
			Set(value As String)
				mCostCenterName = value
			End Set
		End Property
		''' <summary>
		''' The setter stores the given reference without copying it or checking for Nothing, so
		''' later changes the caller makes to that list show up here.
		''' </summary>
		Public Property ARSummaryObjects() As ArrayList
			Get
				Return mARSummaryObjects
			End Get
			Set(value As ArrayList)
				mARSummaryObjects = value
			End Set
		End Property
		Public Property ARDateRanges() As ArrayList
			Get
				Return mARDateRanges
			End Get
			Set(value As ArrayList)
				mARDateRanges = value
			End Set
		End Property
		Public Property Expense() As PELRAVELPrimaryType
			Get
				Return mExpense
			End Get
			Set(value As PELRAVELPrimaryType)
				mExpense = value
			End Set
		End Property
		Public Property ReserveExpense() As PELRAVELPrimaryType
			Get
				Return mReserveExpense
			End Get
			Set(value As PELRAVELPrimaryType)
				mReserveExpense = value
			End Set
		End Property
	#End Region 'Properties
	End Class

End Namespace
