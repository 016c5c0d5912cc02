' Holds a background string, an ImageLayout and an ARGB color integer for each of six backgrounds
' (home, division, client, group, rental group, account), and keeps them in BackgroundPrefs.bin
' under Globals.gUserSettingsPath. Save writes the whole object with BinaryFormatter. Load reads
' it back through PreferencesBinder, which admits only this class and ImageLayout, and then copies
' every field from the object it read into the current instance, so references callers already
' hold stay valid. Both methods return a Boolean for success and put any error text in the ByRef
' eMsg argument. A missing file is not an error and leaves the defaults in place.
Imports AlmeVo
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization
'''This class contains the background preferences for borrower, property, and transaction backgrounds.
''' <summary>
''' Per-user screen backgrounds are kept in BackgroundPrefs.bin through BinaryFormatter, which
''' stores these private fields by name. Renaming a field, changing its type, or adding one without
''' OptionalField makes files saved earlier fail to load.
''' </summary>
<Serializable()>
Public Class BackgroundPreferences

    'Backgrounds
    Private mHome As String = ""
    ''' <summary>
    ''' The six background strings start as empty strings rather than Nothing, so reading them
    ''' before Load, or when no file exists, gives a non-null value.
    ''' </summary>
    Private mDivision As String = ""
    Private mClient As String = ""
    Private mGroup As String = ""
    Private mRentalGroup As String = ""
    Private mAccount As String = ""

    'Layout
    Private mHomeLayout As ImageLayout = ImageLayout.Tile
    ''' <summary>
    ''' Every layout defaults to ImageLayout.Tile until Load replaces it with the value from the
    ''' file.
    ''' </summary>
    Private mDivisionLayout As ImageLayout = ImageLayout.Tile
    Private mClientLayout As ImageLayout = ImageLayout.Tile
    Private mGroupLayout As ImageLayout = ImageLayout.Tile
    Private mRentalGroupLayout As ImageLayout = ImageLayout.Tile
    Private mAccountLayout As ImageLayout = ImageLayout.Tile

    'Color
    Private mHomeColor As Integer = System.Drawing.Color.Black.ToArgb
    ''' <summary>
    ''' Colors are kept as the Integer from Color.ToArgb, which Color.FromArgb turns back into a
    ''' Color; all six default to opaque black.
    ''' </summary>
    Private mDivisionColor As Integer = System.Drawing.Color.Black.ToArgb
    Private mClientColor As Integer = System.Drawing.Color.Black.ToArgb
    Private mGroupColor As Integer = System.Drawing.Color.Black.ToArgb
    Private mRentalGroupColor As Integer = System.Drawing.Color.Black.ToArgb
    Private mAccountColor As Integer = System.Drawing.Color.Black.ToArgb

    'Home
    Public Property Home() As String
        Get
            Return mHome
        End Get
        Set(ByVal Value As String)
            mHome = Value
        End Set
    End Property

    'Division
    Public Property Division() As String
        Get
            Return mDivision
        End Get
        Set(ByVal Value As String)
            mDivision = Value
        End Set
    End Property

    'Client
    Public Property Client() As String
        Get
            Return mClient
        End Get
        Set(ByVal Value As String)
            mClient = Value
        End Set
    End Property

    'Group
    Public Property [Group]() As String
        Get
            Return mGroup
        End Get
        Set(ByVal Value As String)
            mGroup = Value
        End Set
    End Property

    Public Property RentalGroup() As String
        Get
            Return mRentalGroup
        End Get
        Set(ByVal Value As String)
            mRentalGroup = Value
        End Set
    End Property

    'Account
    Public Property Account() As String
        Get
            Return mAccount
        End Get
        Set(ByVal Value As String)
            mAccount = Value
        End Set
    End Property

    'Home Layout
    Public Property HomeLayout() As ImageLayout
        Get
            Return mHomeLayout
        End Get
        Set(ByVal Value As ImageLayout)
            mHomeLayout = Value
        End Set
    End Property

    'Division Layout
    Public Property DivisionLayout() As ImageLayout
        Get
            Return mDivisionLayout
        End Get
        Set(ByVal Value As ImageLayout)
            mDivisionLayout = Value
        End Set
    End Property

    'Client Layout
    Public Property ClientLayout() As ImageLayout
        Get
            Return mClientLayout
        End Get
        Set(ByVal Value As ImageLayout)
            mClientLayout = Value
        End Set
    End Property

    'Group Layout
    Public Property GroupLayout() As ImageLayout
        Get
            Return mGroupLayout
        End Get
        Set(ByVal Value As ImageLayout)
            mGroupLayout = Value
        End Set
    End Property
    'Rental Group Layout
    Public Property RentalGroupLayout() As ImageLayout
        Get
            Return mRentalGroupLayout
        End Get
        Set(ByVal Value As ImageLayout)
            mRentalGroupLayout = Value
        End Set
    End Property

    'Account Layout
    Public Property AccountLayout() As ImageLayout
        Get
            Return mAccountLayout
        End Get
        Set(ByVal Value As ImageLayout)
            mAccountLayout = Value
        End Set
    End Property

    'Home Color
    Public Property HomeColor() As Integer
        Get
            Return mHomeColor
        End Get
        Set(ByVal Value As Integer)
            mHomeColor = Value
        End Set
    End Property

    'Division Color
    Public Property DivisionColor() As Integer
        Get
            Return mDivisionColor
        End Get
        Set(ByVal Value As Integer)
            mDivisionColor = Value
        End Set
    End Property

    'Client Color
    Public Property ClientColor() As Integer
        Get
            Return mClientColor
        End Get
        Set(ByVal Value As Integer)
            mClientColor = Value
        End Set
    End Property

    'Group Color
    Public Property GroupColor() As Integer
        Get
            Return mGroupColor
        End Get
        Set(ByVal Value As Integer)
            mGroupColor = Value
        End Set
    End Property
    Public Property RentalGroupColor() As Integer
        Get
            Return mRentalGroupColor
        End Get
        Set(ByVal Value As Integer)
            mRentalGroupColor = Value
        End Set
    End Property
    'Account Color
    Public Property AccountColor() As Integer
        Get
            Return mAccountColor
        End Get
        Set(ByVal Value As Integer)
            mAccountColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Restores the saved preferences into this instance. Returns True after a successful read and
    ''' also when the file does not exist, in which case nothing changes. Returns False with eMsg
    ''' set when opening, reading, deserializing or casting fails. Fields are copied only after
    ''' Deserialize and the cast have both succeeded, so a failed load leaves every field as it was.
    ''' </summary>
    Public Function Load(ByRef eMsg As String) As Boolean
        Dim sFile As FileStream = Nothing
        Dim binaryRead As New BackgroundPreferences
        Try
            If File.Exists(Globals.gUserSettingsPath & "BackgroundPrefs.bin") Then
                sFile = New FileStream(Globals.gUserSettingsPath & "BackgroundPrefs.bin", FileMode.Open)
                Dim binForm As New BinaryFormatter
                ' The binder limits which types the stream may create. An unlisted type throws
                ' SerializationException, which is handled by the first Catch.
                binForm.Binder = New PreferencesBinder
                Dim Buffer() As Byte = Nothing
                ' The buffer is sized to the file length. A zero-length file gives ReDim
                ' Buffer(-1), an empty array, and Deserialize then fails on the empty stream. A
                ' file longer than Integer.MaxValue bytes overflows CInt and is handled by the
                ' general Catch.
                ReDim Buffer(CInt(sFile.Length) - 1)
                sFile.Read(Buffer, 0, Buffer.Length)
                ' Read leaves the position at the end of the file. Rewinding is required, or
                ' Deserialize would start past the data.
                sFile.Position = 0
                ' If the root object in the file is a boxed ImageLayout rather than a
                ' BackgroundPreferences, this cast throws InvalidCastException and Load returns
                ' False through the general Catch.
                binaryRead = CType(binForm.Deserialize(sFile), BackgroundPreferences)

                ' Copying field by field, instead of replacing the object, keeps this instance the
                ' one callers hold. The property getters return the stored fields unchanged.
                If binaryRead IsNot Nothing Then
                    Me.mHome = binaryRead.Home
                    Me.mDivision = binaryRead.Division
                    Me.mClient = binaryRead.Client
                    Me.mGroup = binaryRead.Group
                    Me.mRentalGroup = binaryRead.RentalGroup
                    Me.mAccount = binaryRead.Account

                    Me.mHomeLayout = binaryRead.HomeLayout
                    Me.mDivisionLayout = binaryRead.DivisionLayout
                    Me.mClientLayout = binaryRead.ClientLayout
                    Me.mGroupLayout = binaryRead.GroupLayout
                    Me.mRentalGroupLayout = binaryRead.RentalGroupLayout
                    Me.mAccountLayout = binaryRead.AccountLayout

                    Me.mHomeColor = binaryRead.HomeColor
                    Me.mDivisionColor = binaryRead.DivisionColor
                    Me.mClientColor = binaryRead.ClientColor
                    Me.mGroupColor = binaryRead.GroupColor
                    Me.mRentalGroupColor = binaryRead.RentalGroupColor
                    Me.mAccountColor = binaryRead.AccountColor
                End If
            End If
        Catch ex As SerializationException
            ' Binder rejections and malformed files end here, and the message gets a prefix.
            eMsg = "Failed to deserialize. Reason: " & ex.Message

            Return False
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        Finally
            ' Runs on every path, including the Return False branches, so the file handle is
            ' released even when deserializing fails.
            If sFile IsNot Nothing Then
                sFile.Close()
                sFile.Dispose()
                sFile = Nothing
            End If
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Writes this whole object to BackgroundPrefs.bin, replacing any earlier file. The object is
    ''' serialized into memory first and the bytes are then written in one call. FileMode.Create
    ''' creates the file, or truncates an existing one, as soon as it is opened. Returns False with
    ''' eMsg set on any exception.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean

        Dim ms As New MemoryStream
        Dim sFile As FileStream = Nothing
        Try
            sFile = New FileStream(Globals.gUserSettingsPath & "BackgroundPrefs.bin", FileMode.Create)

            ' No binder is set here, because PreferencesBinder only affects reading.
            Dim bf As New BinaryFormatter
            bf.Serialize(ms, Me)
            sFile.Write(ms.ToArray, 0, ms.Length)
        Catch ex As SerializationException
            eMsg = "Failed to serialize. Reason: " & ex.Message
            Return False
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        Finally
            ' Both streams are closed on every path. sFile can still be Nothing if the FileStream
            ' constructor threw.
            ms.Close()
            If sFile IsNot Nothing Then sFile.Close()
            ms.Dispose()
            If sFile IsNot Nothing Then sFile.Dispose()
            ms = Nothing
            sFile = Nothing
        End Try
        Return True
    End Function

    'Only the types that make up the preferences may be read from the file
    Private NotInheritable Class PreferencesBinder
        Inherits SerializationBinder

        ''' <summary>
        ''' Matches on the full type name only and ignores assemblyName, so the assembly recorded in
        ''' the file does not need to match. Any other name throws. A new field of another
        ''' serialized type must be accepted here, or Load will fail on files that contain it.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            If typeName = GetType(BackgroundPreferences).FullName Then Return GetType(BackgroundPreferences)
            If typeName = GetType(ImageLayout).FullName Then Return GetType(ImageLayout)
            Throw New SerializationException("Unexpected type in preferences file: " & typeName)
        End Function
    End Class

End Class
