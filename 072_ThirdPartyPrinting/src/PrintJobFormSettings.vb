' Keeps the choices made on a print-job list screen: which columns to show, and the client, job
' type, printer, status, employee and date-range filters. It stores them as a binary-serialized
' copy of itself in a file under the user settings path. The default constructor reads that file
' into a throwaway instance and copies its values across, or fills in defaults when no file
' exists. Only assigning DisplayColumns writes the file by itself, so filter changes stay in
' memory until Save is called.
Imports Microsoft.VisualBasic
Imports AlmeVo.Enums

<Serializable>
Public Class PrintJobFormSettings
    Inherits Object

    ''' <summary>
    ''' As an instance field the path is serialized with the settings, but Load never copies it
    ''' back; each instance uses the path worked out when it was constructed.
    ''' </summary>
    Private file As String = AlmeVo.Globals.gUserSettingsPath & "frmPrintJobs_settings.bin"


    Private mDisplayColumns As List(Of String)
    ''' <summary>
    ''' Assigning a new list saves at once, but adding to or removing from the returned list does
    ''' not, so callers who edit it in place must call Save themselves.
    ''' </summary>
    Public Property DisplayColumns As List(Of String)
        Get
            Return mDisplayColumns
        End Get
        Set(value As List(Of String))
            mDisplayColumns = value
            Save()
        End Set
    End Property

    ''' <summary>
    ''' This array is written into the file too, but Load never restores it, so the column set and
    ''' its order always come from this initializer.
    ''' </summary>
    Private mAllColumns As String() = {"Order Date", "Order Time", "Client", "Client Code", "Printer Name", "Job Type",
                                       "Ordered By", "Mailings", "Total Pages", "Order Number", "Status", "Cost"}
    Public ReadOnly Property AllColumns As String()
        Get
            Return mAllColumns
        End Get
    End Property

    Private mAllClients As Boolean
    Public Property AllClients As Boolean
        Get
            Return mAllClients
        End Get
        Set(value As Boolean)
            mAllClients = value
        End Set
    End Property

    Private mSelectedClientIDs As New List(Of Integer)
    Public Property SelectedClientIDs As List(Of Integer)
        Get
            Return mSelectedClientIDs
        End Get
        Set(value As List(Of Integer))
            mSelectedClientIDs = value
        End Set
    End Property

    Private mAllJobTypes As Boolean
    Public Property AllJobTypes As Boolean
        Get
            Return mAllJobTypes
        End Get
        Set(value As Boolean)
            mAllJobTypes = value
        End Set
    End Property

    Private mSelectedJobTypeIDs As New List(Of Integer)
    Public Property SelectedJobTypeIDs As List(Of Integer)
        Get
            Return mSelectedJobTypeIDs
        End Get
        Set(value As List(Of Integer))
            mSelectedJobTypeIDs = value
        End Set
    End Property

    Private mSelectedPrinterIDs As New List(Of Integer)
    Private mAllPrinters As Boolean
    Public Property AllPrinters As Boolean
        Get
            Return mAllPrinters
        End Get
        Set(value As Boolean)
            mAllPrinters = value
        End Set
    End Property

    Public Property SelectedPrinterIDs As List(Of Integer)
        Get
            Return mSelectedPrinterIDs
        End Get
        Set(value As List(Of Integer))
            mSelectedPrinterIDs = value
        End Set
    End Property

    Private mAllStatuses As Boolean
    Public Property AllStatuses As Boolean
        Get
            Return mAllStatuses
        End Get
        Set(value As Boolean)
            mAllStatuses = value
        End Set
    End Property

    Private mSelectedStatuses As New List(Of String)
    Public Property SelectedStatuses As List(Of String)
        Get
            Return mSelectedStatuses
        End Get
        Set(value As List(Of String))
            mSelectedStatuses = value
        End Set
    End Property

    Private mDateRangeType As DateRangeTypes
    Public Property DateRangeType As DateRangeTypes
        Get
            Return mDateRangeType
        End Get
        Set(value As DateRangeTypes)
            mDateRangeType = value
        End Set
    End Property

    Private mAllEmployees As Boolean
    Public Property AllEmployees As Boolean
        Get
            Return mAllEmployees
        End Get
        Set(value As Boolean)
            mAllEmployees = value
        End Set
    End Property

    Private mSelectedEmployeeIDs As New List(Of Integer)
    Public Property SelectedEmployeeIDs As List(Of Integer)
        Get
            Return mSelectedEmployeeIDs
        End Get
        Set(value As List(Of Integer))
            mSelectedEmployeeIDs = value
        End Set
    End Property

    Private mSinceDate As Date
    Public Property SinceDate As Date
        Get
            Return mSinceDate
        End Get
        Set(value As Date)
            mSinceDate = value
        End Set
    End Property

    Private mStartDate As Date
    Public Property StartDate As Date
        Get
            Return mStartDate
        End Get
        Set(value As Date)
            mStartDate = value
        End Set
    End Property

    Private mEndDate As Date
    Public Property EndDate As Date
        Get
            Return mEndDate
        End Get
        Set(value As Date)
            mEndDate = value
        End Set
    End Property

    ''' <summary>
    ''' Passing False leaves every flag False, every selection list empty and DisplayColumns as
    ''' Nothing.
    ''' </summary>
    Public Sub New(Optional bLoad As Boolean = True)
        If bLoad Then Load()
    End Sub

    Private Sub Load()
        If System.IO.File.Exists(file) Then
            ' The False argument stops the default constructor from calling Load again and
            ' recursing without end; the instance is then replaced by the deserialized one.
            Dim sm As New PrintJobFormSettings(False)
            Dim fs As System.IO.FileStream = New System.IO.FileStream(file, System.IO.FileMode.Open)
            Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter With {.Binder = New FileBinder}

            ' The stream is closed even when deserialization fails, but the exception still leaves
            ' Load and therefore the constructor.
            Try
                sm = CType(bf.Deserialize(fs), PrintJobFormSettings)
            Finally
                fs.Close()
            End Try

            ' Assigned to the field rather than the property, so restoring the columns does not
            ' trigger Save and rewrite the file being read.
            mDisplayColumns = sm.DisplayColumns
            AllClients = sm.AllClients
            ' A selection list is restored only when its "all" flag is off; with the flag on, the
            ' new empty list is kept and any saved selection is dropped.
            If Not AllClients Then SelectedClientIDs = sm.SelectedClientIDs

            AllJobTypes = sm.AllJobTypes
            If Not AllJobTypes Then SelectedJobTypeIDs = sm.SelectedJobTypeIDs

            AllPrinters = sm.AllPrinters
            If Not AllPrinters Then SelectedPrinterIDs = sm.SelectedPrinterIDs

            AllStatuses = sm.AllStatuses
            If Not AllStatuses Then SelectedStatuses = sm.SelectedStatuses

            DateRangeType = sm.DateRangeType
            ' Only the dates a range type uses are restored: Since brings back SinceDate, Specific
            ' brings back StartDate and EndDate, and any other type leaves all three at Date's
            ' default value.
            Select Case DateRangeType
                Case DateRangeTypes.Since
                    SinceDate = sm.SinceDate
                Case DateRangeTypes.Specific
                    StartDate = sm.StartDate
                    EndDate = sm.EndDate
            End Select

            AllEmployees = sm.AllEmployees
            If Not AllEmployees Then SelectedEmployeeIDs = sm.SelectedEmployeeIDs
        Else
            ' With no file, every column is shown in AllColumns order, every filter is set to
            ' "all" and no date range is chosen; adding through the getter does not save, so
            ' nothing is written yet.
            mDisplayColumns = New List(Of String)
            For i = 0 To mAllColumns.Length - 1
                DisplayColumns.Add(mAllColumns(i))
            Next
            AllClients = True
            AllJobTypes = True
            AllPrinters = True
            AllStatuses = True
            DateRangeType = DateRangeTypes._Undefined
            AllEmployees = True
        End If
    End Sub

    Public Sub Save()
        ' FileMode.Create replaces any existing file, so each save writes the full current state.
        Dim fs As System.IO.FileStream = New System.IO.FileStream(file, System.IO.FileMode.Create)
        Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

        bf.Serialize(fs, Me)
        fs.Close()
    End Sub

    ''' <summary>
    ''' The binder for reading the settings file: it admits these settings and the types of their
    ''' fields alone, so any other type named in the file ends the read with an exception.
    ''' </summary>
    Private Class FileBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            For Each t As Type In {GetType(PrintJobFormSettings), GetType(List(Of String)), GetType(List(Of Integer)), GetType(DateRangeTypes)}
                ' Matches on the full type name alone and ignores assemblyName, so the type
                ' resolves to the one in the running program whatever assembly the file names.
                If typeName = t.FullName Then Return t
            Next
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type in print job settings file: " & typeName)
        End Function
    End Class

End Class
