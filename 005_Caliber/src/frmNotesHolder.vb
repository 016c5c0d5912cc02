''' <summary>
''' Hosts the fNotes notes control in a window whose size, position and note filters persist between
''' sessions in nholder.ini under the user settings path. The constructor loads saved settings, or
''' seeds new ones from the caller's location and width, and pushes the filters into fNotes. The
''' Load handler then applies the stored bounds and clears mBLoading, so later move and resize
''' events write the bounds back. fNotes_FiltersChanged copies the control's filters into the same
''' shared object and saves it. LoadForm fills the notes.
''' </summary>
Public Class frmNotesHolder
    ''' <summary>
    ''' This stays True from construction until Load applies the stored bounds, so resize and move
    ''' events raised while the window is being built don't overwrite the saved bounds.
    ''' </summary>
    Dim mBLoading As Boolean = False
    Dim mFormSettings As NotesHolderSettings = Nothing
    Public Sub New(ByVal initLoc As Point, ByVal initWid As Integer)

        ' This call is required by the Windows Form Designer.
        mBLoading = True
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.Icon = SharedObjects.Globals.Favicon
        ' mFormSettings stays Nothing here only if reading the file threw. In that case the
        ' caller's values are used, for example initWid 400 with a designer height of 300 gives
        ' 400x300, and they are saved at once over the unreadable file.
        LoadSettings()
        If mFormSettings Is Nothing Then
            mFormSettings = New NotesHolderSettings
            mFormSettings.FormSize = New Size(initWid, Height)
            mFormSettings.Location = initLoc

            SaveSettings()
        End If

        fNotes.SetFiltersFromSettings(mFormSettings)

    End Sub
    Public Sub LoadForm()
        fNotes.LoadForm(False)
    End Sub

    Private Sub frmNotesHolder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' These assignments raise SizeChanged and LocationChanged, which are ignored because
        ' mBLoading is still set.
        Size = mFormSettings.FormSize
        Location = mFormSettings.Location
        mBLoading = False
    End Sub

    Private Sub frmNotesHolder_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        If (Not mBLoading) Then
            mFormSettings.FormSize = Size
            mFormSettings.Location = Location
            SaveSettings()
        End If
    End Sub

    Private Sub frmNotesHolder_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If (Not mBLoading) Then
            mFormSettings.FormSize = Size
            mFormSettings.Location = Location
            SaveSettings()
        End If
    End Sub

    Private Sub SaveSettings()
        Try
            ' The file is deleted and then created anew. Every exception is swallowed, so a failed
            ' write leaves the form running on its in-memory settings.
            Dim fi As String = Globals.gUserSettingsPath & "\nholder.ini"
            If (IO.File.Exists(fi)) Then
                IO.File.Delete(fi)
            End If
            Dim oStream As New IO.FileStream(fi, IO.FileMode.Create, IO.FileAccess.ReadWrite)
            Dim oFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            oFormatter.Serialize(oStream, mFormSettings)
            oStream.Flush()
            oStream.Close()
            oStream.Dispose()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub LoadSettings()
        Try
            Dim fi As String = Globals.gUserSettingsPath & "\nholder.ini"
            If (IO.File.Exists(fi)) Then
                Using oStream As New IO.FileStream(fi, IO.FileMode.Open, IO.FileAccess.ReadWrite)
                Dim oFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                ' With this binder, only NotesHolderSettings, Size and Point can be built from the
                ' file; anything else throws, is caught below, and leaves mFormSettings unchanged.
                oFormatter.Binder = New SettingsBinder()
                mFormSettings = CType(oFormatter.Deserialize(oStream), NotesHolderSettings)
                oStream.Flush()
                oStream.Close()
                oStream.Dispose()
                End Using
            Else
                ' Because this leaves mFormSettings set, the constructor does not seed size and
                ' location from its arguments when no file exists, and both stay empty.
                mFormSettings = New NotesHolderSettings
                mFormSettings.ShowUnitNotes = True
                mFormSettings.ShowUnitAccountNotes = True
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Reads the filters fNotes currently shows into the shared settings, then rewrites the file
    ''' with them and the last stored bounds.
    ''' </summary>
    Private Sub fNotes_FiltersChanged()
        fNotes.GetFiltersFromSettings(mFormSettings)
        SaveSettings()
    End Sub

    ' Only the settings class and its member types may be read back from the file.
    Private NotInheritable Class SettingsBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Matching uses the type's full name only and ignores the assembly name.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            If typeName = GetType(NotesHolderSettings).FullName Then
                Return GetType(NotesHolderSettings)
            ElseIf typeName = GetType(Size).FullName Then
                Return GetType(Size)
            ElseIf typeName = GetType(Point).FullName Then
                Return GetType(Point)
            End If
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type in settings file.")
        End Function
    End Class
End Class
