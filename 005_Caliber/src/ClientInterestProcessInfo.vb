Imports Common_Objects

''' <summary>
''' Settings and results for one interest run. Every member except Processor starts with a value, so
''' callers can add to the lists or read Results without a null check unless a setter was given
''' Nothing.
''' </summary>
Public Class ClientInterestProcessInfo
    ''' <summary>
    ''' ArrayList of Clients with Open Delinquencies
    ''' </summary>
    Private _InterestProcesses As ArrayList = New ArrayList
    ''' <summary>
    ''' Gets Or Sets ArrayList of Clients with Open Delinquencies
    ''' </summary>
    Public Property InterestProcesses() As ArrayList
        Get
            ' Returns the live list, not a copy. Items are untyped, so nothing checks what is
            ' added.
            Return _InterestProcesses
        End Get
        Set(ByVal value As ArrayList)
            ' Stores the reference as given. Nothing is accepted, and the getter then returns
            ' Nothing.
            _InterestProcesses = value
        End Set
    End Property

    ''' <summary>
    ''' Message to display on error
    ''' </summary>
    Private _ErrorMessage As String = String.Empty
    ''' <summary>
    ''' Gets or Sets Message to display on error
    ''' </summary>
    Public Property ErrorMessage() As String
        Get
            Return _ErrorMessage
        End Get
        Set(ByVal value As String)
            _ErrorMessage = value
        End Set
    End Property

    ''' <summary>
    ''' Delinquency Processing Object that has all information for each interest table
    ''' </summary>
    Private _Processor As DelinquencyProcessing = Nothing
    ''' <summary>
    ''' Gets or Sets Delinquency Processing Object that has all information for each interest table
    ''' </summary>
    Public Property Processor() As DelinquencyProcessing
        Get
            Return _Processor
        End Get
        Set(ByVal value As DelinquencyProcessing)
            _Processor = value
        End Set
    End Property

    ''' <summary>
    ''' Determines if the Interest Checks will be run through Autoapp
    ''' </summary>
    Private _RunAutoApp As Boolean = False
    ''' <summary>
    ''' Gets or Sets determines if the Interest Checks will be run through Autoapp
    ''' </summary>
    Public Property RunAutoApp() As Boolean
        Get
            Return _RunAutoApp
        End Get
        Set(ByVal value As Boolean)
            _RunAutoApp = value
        End Set
    End Property

    ''' <summary>
    ''' Interest processing date.
    ''' </summary>
    Private _InterestProcessingDate As Date = Date.Today
    ''' <summary>
    ''' Gets or sets Interest processing date.
    ''' </summary>
    Public Property InterestProcessingDate() As Date
        Get
            Return _InterestProcessingDate
        End Get
        Set(ByVal value As Date)
            _InterestProcessingDate = value
        End Set
    End Property

    ''' <summary>
    ''' Date.Today is read when the instance is created. An instance kept across midnight therefore
    ''' keeps the earlier day in both date properties until they are set.
    ''' </summary>
    Private _InterestStartDate As Date = Date.Today
    Public Property InterestStartDate() As Date
        Get
            Return _InterestStartDate
        End Get
        Set(ByVal value As Date)
            _InterestStartDate = value
        End Set
    End Property

    Private _CalculateStartDate As Boolean = False
    Public Property CalculateStartDate() As Boolean
        Get
            Return _CalculateStartDate
        End Get
        Set(ByVal value As Boolean)
            _CalculateStartDate = value
        End Set
    End Property

    Private _IncludePriorOwners As Boolean = False
    Public Property IncludePriorOwners() As Boolean
        Get
            Return _IncludePriorOwners
        End Get
        Set(ByVal value As Boolean)
            _IncludePriorOwners = value
        End Set
    End Property

    ''' <summary>
    ''' Starts empty. The getter hands out the stored list itself, so callers' changes alter this
    ''' object. Setting a new list leaves holders of the old one unaware of it.
    ''' </summary>
    Private _SelectedTAccts As List(Of Integer) = New List(Of Integer)
    Public Property SelectedTAccts As List(Of Integer)
        Get
            Return _SelectedTAccts
        End Get
        Set(value As List(Of Integer))
            _SelectedTAccts = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the DataSet filled with information for the tables to be processed.
    ''' </summary>
    Private _InterestDataSet As DataSet = New DataSet
    ''' <summary>
    ''' Gets or sets the DataSet filled with information for the tables to be processed.
    ''' </summary>
    Public Property InterestDataSet() As DataSet
        Get
            ' Starts as an empty DataSet with no tables, not Nothing.
            Return _InterestDataSet
        End Get
        Set(ByVal value As DataSet)
            _InterestDataSet = value
        End Set
    End Property

    ''' <summary>
    ''' Results from processing
    ''' </summary>
    Private _Results As ClientInterestProcessErrorResults = New ClientInterestProcessErrorResults
    ''' <summary>
    ''' Gets or sets results from processing
    ''' </summary>
    Public Property Results() As ClientInterestProcessErrorResults
        Get
            Return _Results
        End Get
        Set(ByVal value As ClientInterestProcessErrorResults)
            _Results = value
        End Set
    End Property
End Class
