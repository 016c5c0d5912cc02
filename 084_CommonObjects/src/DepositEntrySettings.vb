' Keeps one user's deposit-entry preferences in a binary file under gUserItemsPath and restores
' them as soon as an instance is created. New calls Load, which deserializes a stored copy through
' SettingsBinder and copies its fields into this instance. When the file is missing or cannot be
' read as this type, Load fills built-in defaults instead. Save writes the whole object back,
' replacing the file, so a later New picks up the changes.
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization

<Serializable()>
Public Class DepositEntrySettings
    ''' <summary>
    ''' The path is fixed when the object is built; it is serialized with the other fields, but Load
    ''' never copies it back from the file.
    ''' </summary>
    Private mFile As String = gUserItemsPath & "\depositentrysettings.bin"
    Private mControlsList As New List(Of String)
    Private mBatchList As New List(Of String)
    Private mAdvanceFocus As Boolean
    Private mHideTAcct As Boolean
    Private mHidePC As Boolean
    Private mHideCC As Boolean
    Private mUsePCDescription As Boolean
    Private mAddToDepositSlip As Boolean
    Private mClearFilters As Boolean
    Private mShowARFirst As Boolean = True
    ''' <summary>
    ''' mUseClientCode is not set in the default branch, so without a readable file it stays False.
    ''' </summary>
    Private mUseClientCode As Boolean

    Public Property ControlsList() As List(Of String)
        Get
            Return mControlsList
        End Get
        Set(ByVal Value As List(Of String))
            mControlsList = Value
        End Set
    End Property

    Public Property BatchList() As List(Of String)
        Get
            Return mBatchList
        End Get
        Set(ByVal Value As List(Of String))
            mBatchList = Value
        End Set
    End Property

    Public Property AdvanceFocus() As Boolean
        Get
            Return mAdvanceFocus
        End Get
        Set(ByVal Value As Boolean)
            mAdvanceFocus = Value
        End Set
    End Property

    Public Property HideTAcct() As Boolean
        Get
            Return mHideTAcct
        End Get
        Set(ByVal Value As Boolean)
            mHideTAcct = Value
        End Set
    End Property

    Public Property HidePC() As Boolean
        Get
            Return mHidePC
        End Get
        Set(ByVal Value As Boolean)
            mHidePC = Value
        End Set
    End Property

    Public Property HideCC() As Boolean
        Get
            Return mHideCC
        End Get
        Set(ByVal Value As Boolean)
            mHideCC = Value
        End Set
    End Property

    Public Property UsePCDescription() As Boolean
        Get
            Return mUsePCDescription
        End Get
        Set(ByVal Value As Boolean)
            mUsePCDescription = Value
        End Set
    End Property

    Public Property AddToDepositSlip() As Boolean
        Get
            Return mAddToDepositSlip
        End Get
        Set(ByVal Value As Boolean)
            mAddToDepositSlip = Value
        End Set
    End Property

    Public Property ClearFilters() As Boolean
        Get
            Return mClearFilters
        End Get
        Set(ByVal Value As Boolean)
            mClearFilters = Value
        End Set
    End Property

    Public Property ShowARFirst() As Boolean
        Get
            Return mShowARFirst
        End Get
        Set(ByVal Value As Boolean)
            mShowARFirst = Value
        End Set
    End Property

    Public Property UseClientCode() As Boolean
        Get
            Return mUseClientCode
        End Get
        Set(ByVal Value As Boolean)
            mUseClientCode = Value
        End Set
    End Property

    Public Sub New()
        Load()
    End Sub

    Private Sub Load()
        Dim defaultLoaded As Boolean = False
        If File.Exists(mFile) Then
            Dim es As DepositEntrySettings = Nothing
            ' The file is opened outside the Try, so an I/O error while opening it is not caught
            ' here and reaches the caller.
            Dim fs As New FileStream(mFile, FileMode.Open)
            Try
                Dim formatter As New BinaryFormatter
                formatter.Binder = New SettingsBinder
                ' If the file names any type outside the binder's list, Deserialize throws
                ' SerializationException, and the defaults below are used instead.
                es = CType(formatter.Deserialize(fs), DepositEntrySettings)
            Catch ex As SerializationException
                ' Any other exception from Deserialize is not caught here; Finally still closes
                ' the stream before it propagates.
                es = Nothing
            Catch ex As InvalidCastException
                ' Reached when the root object is a List(Of String), the other type the binder
                ' allows, since that cannot be cast to DepositEntrySettings.
                es = Nothing
            Finally
                fs.Close()
            End Try

            ' Deserialize builds the copy without running New, so it does not call Load again; the
            ' copy's values are moved field by field into this instance.
            If Not es Is Nothing Then
                With es
                    mControlsList = .ControlsList
                    mBatchList = .BatchList
                    mAdvanceFocus = .AdvanceFocus
                    mHideTAcct = .HideTAcct
                    mHidePC = .HidePC
                    mHideCC = .HideCC
                    mUsePCDescription = .UsePCDescription
                    mAddToDepositSlip = .AddToDepositSlip
                    mClearFilters = .ClearFilters
                    mShowARFirst = .ShowARFirst
                    mUseClientCode = .UseClientCode
                End With
                defaultLoaded = True
            End If
        End If

        If Not defaultLoaded Then
            ' The lists are still the empty ones from the field initializers here, so AddRange
            ' yields exactly these names with no duplicates.
            mControlsList.AddRange(New String() {"DebitGLAccount", "TransactionAccount", "PostingCode", "CostCenter", "PostingDate", "RefNumber", "Amount", "Description", "AddToDepositSlip"})

            mBatchList.AddRange(New String() {"DebitGLAccount", "CreditGLAccount", "TransactionAccount", "PostingCode", "CostCenter", "PostingDate", "RefNumber", "Amount", "Description", "DepositSlip", "Client", "Owner", "Address", "AccountNumber"})

            mAdvanceFocus = True
            mHideTAcct = True
            mHidePC = True
            mHideCC = True
            mUsePCDescription = True
            mAddToDepositSlip = True
            mClearFilters = False
            mShowARFirst = True
        End If
    End Sub

    Public Sub Save()
        Dim fs As New FileStream(mFile, FileMode.Create)
        Dim f As New BinaryFormatter
        ' Serializes Me, so every field, including mFile and both lists, goes into the file;
        ' FileMode.Create replaces any earlier file.
        f.Serialize(fs, Me)
        fs.Close()
    End Sub

    'Only the settings class and its string lists may be read back from the file.
    Private Class SettingsBinder
        Inherits SerializationBinder

        ''' <summary>
        ''' Matches on the type's full name only; assemblyName is ignored.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            If typeName = GetType(DepositEntrySettings).FullName Then Return GetType(DepositEntrySettings)
            If typeName = GetType(List(Of String)).FullName Then Return GetType(List(Of String))
            Throw New SerializationException("Unexpected type in settings file: " & typeName)
        End Function
    End Class

End Class
