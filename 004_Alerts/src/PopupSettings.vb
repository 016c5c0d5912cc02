' Holds alert and popup display settings and stores them in a binary file through custom
' ISerializable serialization. GetObjectData writes every field, including the file path, under
' keys named after the fields. The deserialization constructor reads the same keys back one by
' one, and it keeps a field's initial value whenever its key cannot be read. Save serializes the
' whole object to mSavePath, replacing any earlier file. The nested FileBinder accepts only this
' one type when binding.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports AlmeVo.Globals

<Serializable()> Public Class PopupSettings

    Implements ISerializable

#Region "Properties"

    Public Property EnableAlerts As Boolean
        Get
            Return mEnableAlerts
        End Get
        Set(ByVal value As Boolean)
            mEnableAlerts = value
        End Set
    End Property

    Public Property EnablePopups As Boolean
        Get
            Return mEnablePopups
        End Get
        Set(ByVal value As Boolean)
            mEnablePopups = value
        End Set
    End Property

    Public Property AutoHide As Boolean
        Get
            Return mAutoHide
        End Get
        Set(ByVal value As Boolean)
            mAutoHide = value
        End Set
    End Property

    Public Property VisibleLength As Int32
        Get
            Return mVisibleLength
        End Get
        Set(ByVal value As Int32)
            mVisibleLength = value
        End Set
    End Property

    Public Property AlertInterval As Int32
        Get
            Return mAlertInterval
        End Get
        Set(ByVal value As Int32)
            mAlertInterval = value
        End Set
    End Property

    Public Property MaxDisplay As Int32
        Get
            Return mMaxDisplay
        End Get
        Set(ByVal value As Int32)
            mMaxDisplay = value
        End Set
    End Property
#End Region

#Region "Constructors"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' This constructor runs after the field initializers, so any Try that fails, for example on a
    ''' file that lacks a key, leaves that field's default, such as 20000 or 8.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' A null info is the only failure here that is not swallowed; it throws before any field
        ' is read.
        If info Is Nothing Then Throw New ArgumentNullException("info")
        Try : mEnableAlerts = info.GetBoolean("mEnableAlerts") : Catch ex As Exception : End Try
        Try : mEnablePopups = info.GetBoolean("mEnablePopups") : Catch ex As Exception : End Try
        Try : mAutoHide = info.GetBoolean("mAutoHide") : Catch ex As Exception : End Try
        Try : mVisibleLength = info.GetInt32("mVisibleLength") : Catch ex As Exception : End Try
        Try : mAlertInterval = info.GetInt32("mAlertInterval") : Catch ex As Exception : End Try
        Try : mMaxDisplay = info.GetInt32("mMaxDisplay") : Catch ex As Exception : End Try
        ' The path is restored from the file as well, so a loaded object saves back to the path
        ' the file recorded, not to the current default.
        Try : mSavePath = info.GetString("mSavePath") : Catch ex As Exception : End Try
    End Sub
#End Region

#Region "Locals"

    Dim mEnableAlerts As Boolean = True
    Dim mEnablePopups As Boolean = True
    Dim mAutoHide As Boolean = False
    ''' <summary>
    ''' These defaults apply to a new instance and to any key missing from a loaded file.
    ''' </summary>
    Dim mVisibleLength As Int32 = 20000
    Dim mAlertInterval As Int32 = 30000
    Dim mMaxDisplay As Int32 = 8
    ''' <summary>
    ''' The parts are joined with no separator, so gUserSettingsPath needs a trailing separator for
    ''' the file to land inside that folder.
    ''' </summary>
    Dim mSavePath As String = gUserSettingsPath & "alertsettings.bin"

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Key strings here must match the constructor's exactly. A mismatch goes unreported, because
    ''' the constructor swallows the failed read and keeps the default.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("mEnableAlerts", mEnableAlerts)
        info.AddValue("mEnablePopups", mEnablePopups)
        info.AddValue("mAutoHide", mAutoHide)
        info.AddValue("mVisibleLength", mVisibleLength)
        info.AddValue("mAlertInterval", mAlertInterval)
        info.AddValue("mMaxDisplay", mMaxDisplay)
        info.AddValue("mSavePath", mSavePath)
    End Sub

    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            ' FileMode.Create replaces an existing file or makes a new one; a missing folder or
            ' denied access throws and lands in the Catch.
            Using fs As FileStream = New FileStream(mSavePath, FileMode.Create)
            Dim bf As BinaryFormatter = New BinaryFormatter
            bf.Serialize(fs, Me)
            fs.Flush()
            fs.Close()
            fs.Dispose()
            End Using
        Catch ex As Exception
            ' Only the message is returned here, not the full exception text.
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' The binder for reading a settings file: the file holds these settings alone, so any other
    ''' type named in it ends the read with an exception.
    ''' </summary>
    Friend Class FileBinder
        Inherits SerializationBinder

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            ' Only the type name is compared and assemblyName is ignored, so a PopupSettings
            ' recorded under any assembly name resolves to the current type.
            If typeName = GetType(PopupSettings).FullName Then Return GetType(PopupSettings)
            Throw New SerializationException("Unexpected type in alert settings file: " & typeName)
        End Function
    End Class

#End Region

End Class
