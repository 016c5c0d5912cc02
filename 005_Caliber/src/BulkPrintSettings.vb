''' <summary>
''' Holds bulk print and save options for one viewer type and saves them as a binary-serialized copy
''' of the whole object. The constructor picks a file under the user settings path by viewer type.
''' Load then reads that file through a binder that accepts only three listed types and copies the
''' stored option values onto this instance. Save writes the current instance over that file. Load
''' errors are shown in a message box and leave the defaults in place, while Save reports errors
''' through its ByRef message.
''' </summary>
<Serializable()>
Public Class BulkPrintSettings
    Private mSaveToOneDocument As Boolean = True
    Private mDocumentType As AlmeVo.Enums.DocumentMergeTypes = AlmeVo.Enums.DocumentMergeTypes.ExcelVersion2007
    Private mSaveOnly As Boolean = False
    Private mSaveAll As Boolean = False
    Private mBatchPrint As Boolean = True
    Private mEditBeforeSending As Boolean = False
    Private mPrintLabels As Boolean = False
    Private mViewerType As Common_Objects.ViewerSettings.ViewerTypes

    Public Property SaveToOneDocument() As Boolean
        Get
            Return mSaveToOneDocument
        End Get
        Set(ByVal value As Boolean)
            mSaveToOneDocument = value
        End Set
    End Property

    Public Property DocumentType() As AlmeVo.Enums.DocumentMergeTypes
        Get
            Return mDocumentType
        End Get
        Set(ByVal value As AlmeVo.Enums.DocumentMergeTypes)
            mDocumentType = value
        End Set
    End Property

    Public Property SaveOnly() As Boolean
        Get
            Return mSaveOnly
        End Get
        Set(ByVal value As Boolean)
            mSaveOnly = value

        End Set
    End Property

    ''' <summary>
    ''' PrintAll reads and writes mSaveAll; Load copies the value through these two names.
    ''' </summary>
    Public Property PrintAll() As Boolean
        Get
            Return mSaveAll
        End Get
        Set(ByVal value As Boolean)
            mSaveAll = value
        End Set
    End Property

    Public Property BatchPrint() As Boolean
        Get
            Return mBatchPrint
        End Get
        Set(ByVal value As Boolean)
            mBatchPrint = value
        End Set
    End Property

    Public Property EditBeforeSending() As Boolean
        Get
            Return mEditBeforeSending
        End Get
        Set(ByVal value As Boolean)
            mEditBeforeSending = value
        End Set
    End Property

    Public Property PrintLabels() As Boolean
        Get
            Return mPrintLabels
        End Get
        Set(ByVal value As Boolean)
            mPrintLabels = value
        End Set
    End Property

    Public Property SendEmails() As Boolean
        Get
            Return mSendEmails
        End Get
        Set(ByVal value As Boolean)
            mSendEmails = value
        End Set
    End Property

    Public ReadOnly Property ViewerType() As Common_Objects.ViewerSettings.ViewerTypes
        Get
            Return mViewerType
        End Get
    End Property

    Dim mFilePath As String = ""
    Private mSendEmails As Boolean = False

    Public ReadOnly Property FilePath() As String
        Get
            Return mFilePath
        End Get
    End Property

    ''' <summary>
    ''' If vType matches none of the three cases, mFilePath stays empty. Load then finds no file and
    ''' keeps the defaults, and Save fails inside its catch.
    ''' </summary>
    Public Sub New(vType As Common_Objects.ViewerSettings.ViewerTypes)
        mViewerType = vType
        Select Case mViewerType
            Case Common_Objects.ViewerSettings.ViewerTypes.Servicing
                mFilePath = Globals.gUserSettingsPath & "mBulkSet.bin"
            Case Common_Objects.ViewerSettings.ViewerTypes.Viewer
                mFilePath = Globals.gUserSettingsPath & "vBulkSet.bin"
            Case Common_Objects.ViewerSettings.ViewerTypes.Archive
                mFilePath = Globals.gUserSettingsPath & "arcBulkSet.bin"
        End Select

        Dim erMsg As String = ""

        ' Load returns False only from its catch, so a missing file is not treated as an error.
        If Not Me.Load(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If
    End Sub

    Private Function Load(ByRef erMsg As String) As Boolean
        Try
            If System.IO.File.Exists(mFilePath) Then
                Using ms As New System.IO.FileStream(mFilePath, IO.FileMode.Open)
                    Dim fact As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                    fact.Binder = New SettingsBinder()
                    ' BinaryFormatter does not run constructors when it rebuilds the object, so
                    ' this does not pick a file or call Load again. Deserialize throws before any
                    ' field below is assigned, so a bad file leaves every default in place.
                    Dim sm As BulkPrintSettings = DirectCast(fact.Deserialize(ms), BulkPrintSettings)
                    ms.Flush()
                    ms.Close()
                    ms.Dispose()

                    ' Only the option values below are copied; ViewerType and FilePath keep what
                    ' the constructor set.
                    mSaveToOneDocument = sm.SaveToOneDocument
                    mDocumentType = sm.DocumentType
                    mSaveOnly = sm.SaveOnly
                    mSaveAll = sm.PrintAll
                    mBatchPrint = sm.BatchPrint
                    mEditBeforeSending = sm.EditBeforeSending
                    mPrintLabels = sm.PrintLabels
                End Using
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            ' FileMode.Create replaces any existing file. No binder is set here because the binder
            ' only matters when reading.
            Using ms As New System.IO.FileStream(mFilePath, IO.FileMode.Create)
                Dim fact As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                fact.Serialize(ms, Me)

                ms.Flush()
                ms.Close()
                ms.Dispose()
            End Using
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    Private NotInheritable Class SettingsBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Matches on the full type name alone and ignores assemblyName. Any other type throws,
        ''' which Load catches and turns into its error message.
        ''' </summary>
        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            For Each allowed As Type In {GetType(BulkPrintSettings), GetType(AlmeVo.Enums.DocumentMergeTypes), GetType(Common_Objects.ViewerSettings.ViewerTypes)}
                If allowed.FullName = typeName Then Return allowed
            Next
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type in settings file: " & typeName)
        End Function
    End Class
End Class
