' Keeps the owner search choices for one owner string in a binary file of its own: two checkbox
' flags, the search fields offered and the grid columns. The constructor builds the file path from
' gUserItemsPath and the owner string and loads it at once. Load copies four fields from the
' deserialized object, or fills in defaults when the file is absent or yields Nothing. Save writes
' the whole object back with BinaryFormatter, and SettingsBinder limits which type names Load
' accepts.
Imports AlmeVo
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

<Serializable()>
Public Class OwnerSearchSettings

    Private mOwner As String = ""
    Private mFile As String
    Private mShowClientSelector As Boolean
    Private mShowPriorOwners As Boolean
    Private mSearchBoxList As New List(Of String)
    Private mColumnList As New List(Of String)

    Public Sub New(ByVal Owner As String)
        mOwner = Owner
        ' Example: owner "admin" gives gUserItemsPath & "admin_ownersearch.bin". No separator is
        ' added, so gUserItemsPath has to end with one already.
        mFile = gUserItemsPath & mOwner & "_ownersearch.bin"
        Load()
    End Sub

#Region "Properties"

    'ClientSelector Checkbox Value
    Public Property ShowClientSelector() As Boolean
        Get
            Return mShowClientSelector
        End Get
        Set(ByVal value As Boolean)
            mShowClientSelector = value
        End Set
    End Property

    'PriorOwners Checkbox Value
    Public Property ShowPriorOwners() As Boolean
        Get
            Return mShowPriorOwners
        End Get
        Set(ByVal value As Boolean)
            mShowPriorOwners = value
        End Set
    End Property

    Public Property SearchBoxList() As List(Of String)
        Get
            Return mSearchBoxList
        End Get
        Set(ByVal value As List(Of String))
            mSearchBoxList = value
        End Set
    End Property

    Public Property ColumnList() As List(Of String)
        Get
            Return mColumnList
        End Get
        Set(ByVal value As List(Of String))
            mColumnList = value
        End Set
    End Property

#End Region

#Region "Subs"

    Private Sub Load()
        Dim success As Boolean = False

        If File.Exists(mFile) Then

            ' Open file for reading. 
            Dim settings As OwnerSearchSettings
            Dim fs As FileStream = New FileStream(mFile, FileMode.Open)

            ' Construct a BinaryFormatter and use it to deserialize the data in the stream. 
            Dim formatter As BinaryFormatter = New BinaryFormatter
            ' Set before Deserialize so every type name in the stream goes through SettingsBinder;
            ' a rejected name raises SerializationException, which Load does not catch, so the
            ' exception leaves the constructor.
            formatter.Binder = New SettingsBinder()

            ' Deserialize the settings object
            Try
                ' Deserialization does not run the New(Owner) constructor, so this does not call
                ' Load again; Finally closes the file even when Deserialize throws.
                settings = CType(formatter.Deserialize(fs), OwnerSearchSettings)
            Finally
                fs.Close()
            End Try

            ' Only the four user settings are copied; owner and path stay as this constructor set
            ' them, whatever the file holds.
            If Not settings Is Nothing Then
                With settings
                    mShowClientSelector = .ShowClientSelector
                    mShowPriorOwners = .ShowPriorOwners
                    mSearchBoxList = .SearchBoxList
                    mColumnList = .ColumnList
                End With
                success = True
            End If

        End If

        ' Defaults are appended to the still-empty lists created with the fields, giving four
        ' search fields and fifteen columns.
        If Not success Then
            'Set Defaults
            mShowClientSelector = False
            mShowPriorOwners = False
            mSearchBoxList.AddRange({"FirstName", "LastName", "Address", "LotNumber"})
            mColumnList.AddRange({"ClientName", "ClientCode", "DisplayName", "FirstName1", "LastName1", "FirstName2",
                                    "LastName2", "UnitAddress1", "MailingAddress1", "AccountNumber",
                                    "IsCurrent", "IsOwner", "IsOccupant", "IsRenter", "LotNumber"})
        End If
    End Sub

    ''' <summary>
    ''' FileMode.Create replaces any earlier file; the serialized object also includes the owner and
    ''' path fields, which Load ignores.
    ''' </summary>
    Public Sub Save()
        ' Open a file and serialize the settings 
        Dim fs As FileStream = New FileStream(mFile, FileMode.Create)

        ' Construct a BinaryFormatter and use it to serialize the data to the stream. 
        Dim formatter As BinaryFormatter = New BinaryFormatter

        ' Serialize settings object
        formatter.Serialize(fs, Me)
        fs.Close()
    End Sub

#End Region

    ' Only the types that make up the settings file may be read back
    Private Class SettingsBinder
        Inherits SerializationBinder

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            ' Returning Nothing for the two allowed names leaves type resolution to the formatter;
            ' the check looks only at typeName and ignores assemblyName.
            If typeName = GetType(OwnerSearchSettings).FullName OrElse typeName = GetType(List(Of String)).FullName Then
                Return Nothing
            End If
            Throw New SerializationException("Unexpected type in settings file: " & typeName)
        End Function
    End Class

End Class
