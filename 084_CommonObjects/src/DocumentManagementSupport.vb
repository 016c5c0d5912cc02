Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms

''' <summary>
''' Storage settings for uploaded documents. Only the option and one extra value are written to
''' the Settings table. That extra value is the database name or the folder path, depending on
''' the option.
''' </summary>
Public Class DocumentStorageOption

    ''' <summary>
    ''' A value of 0 is also what LoadSettings falls back to when the stored option is missing
    ''' or unreadable.
    ''' </summary>
    Private mDocMgmtOption As AlmeVo.Enums.DocumentManagementOptions = 0
    Private mServer As String
    Private mDatabase As String
    Private mUID As String
    Private mPWD As String
    Private mPath As String

    Public Property DocMgmtOption() As AlmeVo.Enums.DocumentManagementOptions
        Get
            Return mDocMgmtOption
        End Get
        Set(ByVal value As AlmeVo.Enums.DocumentManagementOptions)
            mDocMgmtOption = value
        End Set
    End Property

    Public Property Server() As String
        Get
            Return mServer
        End Get
        Set(ByVal value As String)
            mServer = value
        End Set
    End Property

    Public Property Database() As String
        Get
            Return mDatabase
        End Get
        Set(ByVal value As String)
            mDatabase = value
        End Set
    End Property

    Public Property UID() As String
        Get
            Return mUID
        End Get
        Set(ByVal value As String)
            mUID = value
        End Set
    End Property

    Public Property PWD() As String
        Get
            Return mPWD
        End Get
        Set(ByVal value As String)
            mPWD = value
        End Set
    End Property

    Public Property Path() As String
        Get
            Return mPath
        End Get
        Set(ByVal value As String)
            mPath = value
        End Set
    End Property

    Public ReadOnly Property ConnectionString() As String
        Get
            Return "Provider=SQLOLEDB;Server=" & mServer & ";Database=" & mDatabase & ";UID=" & mUID & ";PWD=" & PWD
        End Get
    End Property


    Public Sub New()
        ' Every new instance reads the Settings table, so construction queries the database.
        LoadSettings()
    End Sub

    Public Function Copy() As DocumentStorageOption
        ' New loads the stored settings first, and then every field is overwritten. The copy
        ' therefore matches this instance, not what is stored.
        Dim tmp As DocumentStorageOption = New DocumentStorageOption
        tmp.Database = mDatabase
        tmp.DocMgmtOption = mDocMgmtOption
        tmp.Path = mPath
        tmp.PWD = mPWD
        tmp.Server = mServer
        tmp.UID = mUID

        Return tmp
    End Function

    Public Sub SaveSettings()
        Dim sql As String = ""
        Dim extrainfo As String = ""
        Dim ErrorMessage As String = ""

        ' ExtraInfo holds the database name for Database and the path for Windows_Folder. For
        ' Server and any other option it stays an empty string.
        Select Case mDocMgmtOption
            Case AlmeVo.Enums.DocumentManagementOptions.CaliberDB
                extrainfo = mDatabase
            Case AlmeVo.Enums.DocumentManagementOptions.FileSystem
                extrainfo = mPath
            Case AlmeVo.Enums.DocumentManagementOptions.OtherDB
            Case Else
                extrainfo = ""
        End Select


        ' Remove all existing rows for this group first, so each of the two names below ends
        ' up with a single row.
        sql = "DELETE FROM Settings WHERE SettingName LIKE 'Document_Storage_%'"
        Globals.DT.Delete(sql, ErrorMessage, 0)

        sql = "INSERT INTO Settings (SettingName, SettingValue) VALUES ('Document_Storage_Option', " & AlmeVo.xNullFunctions.iNull(mDocMgmtOption) & ")"
        Globals.DT.Insert(sql, ErrorMessage)
        If ErrorMessage <> "" Then Throw New Exception(ErrorMessage)

        sql = "INSERT INTO Settings (SettingName, SettingValue) VALUES ('Document_Storage_ExtraInfo', " & AlmeVo.xNullFunctions.sNull(extrainfo) & ")"
        Globals.DT.Insert(sql, ErrorMessage)
        If ErrorMessage <> "" Then Throw New Exception(ErrorMessage)

    End Sub

    ''' <summary>
    ''' If the table or either row is missing or unreadable, the option falls back to 0 and
    ''' every string stays empty.
    ''' </summary>
    Private Sub LoadSettings()
        Dim temp As String = ""

        ' Cleared first, because only the field that matches the loaded option gets a value
        ' below.
        mServer = ""
        mDatabase = ""
        mUID = ""
        mPWD = ""
        mPath = ""

        Dim names() As String = {"Document_Storage_Option", "Document_Storage_ExtraInfo"}
        Dim dTable As New DataTable

        Try

            ' A failed read leaves the empty DataTable, and the lookups below then fall back
            ' to their defaults.
            dTable = CommonFunctions.GetSettings(names)
        Catch ex As Exception

        End Try

        Try
            ' When there is no matching row, index (0) throws, and the catch sets the default
            ' option.
            mDocMgmtOption = dTable.Select("SettingName='Document_Storage_Option'")(0).Item("SettingValue")
        Catch ex As Exception
            mDocMgmtOption = AlmeVo.Enums.DocumentManagementOptions.CaliberDB
        End Try

        Try
            temp = dTable.Select("SettingName='Document_Storage_ExtraInfo'")(0).Item("SettingValue")
        Catch ex As Exception
            temp = ""
        End Try

        ' The single stored value is placed into the database name or the path, depending on
        ' the option. The other field stays empty.
        Select Case mDocMgmtOption
            Case AlmeVo.Enums.DocumentManagementOptions.CaliberDB
                mDatabase = temp
            Case AlmeVo.Enums.DocumentManagementOptions.FileSystem
                mPath = temp
            Case AlmeVo.Enums.DocumentManagementOptions.OtherDB
            Case Else
        End Select
    End Sub
End Class



''' <summary>
''' OLE drop target for the owner control. Drops with file descriptors report each virtual
''' file's contents through StreamDropped or StorageDropped. Other drops report CF_HDROP
''' filenames through FilenameDropped.
''' </summary>
Class FileDropTarget
    Implements NativeMethods.IOleDropTarget

    ''' <summary>
    ''' The drop target control.
    ''' </summary>
    Private owner As IDropTargetControl
    ''' <summary>
    ''' The drop effect read from the data object's preferred drop effect property.
    ''' </summary>
    Private cachedEffect As DragDropEffects

    ''' <summary>
    ''' Create a new FileDropTarget.
    ''' </summary>
    ''' <param name="owner">The drop target control.</param>
    Public Sub New(ByVal owner As IDropTargetControl)
        Try
            Me.owner = owner
            cachedEffect = DragDropEffects.None
        Catch ex As Exception
            Throw New Exception("Unable to initialize object.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Try to get the filename of a dropped file if the data object source is 
    ''' Windows Explorer. The data format CFSTR_FILENAMEW provides the filename.
    ''' </summary>
    ''' <returns>The filename.</returns>
    Private Function GetFilename(ByVal dataObject As NativeMethods.IOleDataObject) As String
        Dim filename As String = String.Empty

        Try
            ' prepare the format
            Dim medium As New NativeMethods.STGMEDIUM()
            Dim format As New NativeMethods.FORMATETC()
            format.cfFormat = CType(NativeMethods.ShellClipboardFormats.CFSTR_FILENAMEW.Id, UShort)
            format.dwAspect = NativeMethods.DVASPECT.DVASPECT_CONTENT
            format.lindex = -1
            format.ptd = New IntPtr(0)
            format.tymed = NativeMethods.TYMED.TYMED_HGLOBAL Or NativeMethods.TYMED.TYMED_FILE Or NativeMethods.TYMED.TYMED_ISTREAM Or NativeMethods.TYMED.TYMED_ISTORAGE

            ' get the data
            dataObject.OleGetData(format, medium)

            ' read the data
            filename = Marshal.PtrToStringAuto(NativeMethods.GlobalLock(New HandleRef(Nothing, medium.unionmember)))
            NativeMethods.GlobalUnlock(New HandleRef(Nothing, medium.unionmember))
        Catch ex As Exception
            Throw New Exception("Unable to determine the file name.", ex)
        End Try

        Return filename
    End Function

    ''' <summary>
    ''' Try to get the filenames if the data object source is Windows Explorer. 
    ''' The data format CF_HDROP provides a pointer to a list of available data.
    ''' Read the number of files and all filenames from the pointer.
    ''' </summary>
    ''' <returns>A list of filenames.</returns>
    Private Function GetFilenames(ByVal dataObject As NativeMethods.IOleDataObject) As String()
        Dim filenames As New List(Of String)()

        Try
            ' prepare the format
            Dim medium As New NativeMethods.STGMEDIUM()
            Dim format As New NativeMethods.FORMATETC()
            format.cfFormat = NativeMethods.CF_HDROP
            format.dwAspect = NativeMethods.DVASPECT.DVASPECT_CONTENT
            format.lindex = -1
            format.ptd = New IntPtr(0)
            format.tymed = NativeMethods.TYMED.TYMED_HGLOBAL Or NativeMethods.TYMED.TYMED_ISTREAM Or NativeMethods.TYMED.TYMED_ISTORAGE

            ' get the data
            Dim result As Integer = dataObject.OleGetData(format, medium)
            ' The handle is only read when OleGetData succeeded. On failure the list stays
            ' empty and an empty array is returned.
            Dim hDrop As New HandleRef(Nothing, medium.unionmember)

            ' read the data
            If NativeMethods.Succeeded(result) Then
                ' get the number of droped files
                Dim filecount As Integer = NativeMethods.DragQueryFile(hDrop, -1, Nothing, 0) - 1

                ' DragQueryFile with index -1 returns the number of files. Subtracting 1 gives
                ' the last index, so a count of 0 makes the loop run zero times. For example,
                ' 3 files give indexes 0 to 2.
                For fileindex As Integer = 0 To filecount
                    ' get the filename length
                    Dim filename As New StringBuilder(256)
                    ' read the filename
                    NativeMethods.DragQueryFile(hDrop, fileindex, filename, filename.Capacity + 1)
                    filenames.Add(filename.ToString())
                Next
                NativeMethods.ReleaseStgMedium(medium)
            End If
        Catch ex As Exception
            Throw New Exception("Unable to determine the file name.", ex)
        End Try

        Return filenames.ToArray()
    End Function

    ''' <summary>
    ''' Called by OLE during the drag operation when the mouse enters the registered drop 
    ''' target. We can inspect the data object here to determine if we want to accept a 
    ''' drop, and give userfeedback if the drop takes place over the control.
    ''' </summary>
    ''' <param name="pDataObj">The data object.</param>
    ''' <param name="grfKeyState">The current state of the keyboard modifier keys on the keyboard. Possible values can be any combination of the MK_ALT, MK_CONTROL, MK_SHIFT, MK_LBUTTON, MK_MBUTTON, and MK_RBUTTON flags, using a bitwise OR operation to combine the values.</param>
    ''' <param name="pt">The current cursor coordinates in screen coordinates.</param>
    ''' <param name="pdwEffect">The DragDropEffect effect that should occur if the drop were to happen.</param>
    ''' <returns>If the method succeeds, it returns S_OK.</returns>
    Private Function ole_OleDragEnter(ByVal pDataObj As Object, ByVal grfKeyState As Integer, ByVal pt As Long, ByRef pdwEffect As Integer) As Integer Implements NativeMethods.IOleDropTarget.OleDragEnter
        Try
            ' Reset so the effect of an earlier drag does not carry over to this one.
            cachedEffect = DragDropEffects.None

            ' Only drags that advertise a file descriptor format are accepted. For any other
            ' drag the effect stays None, and DragOver repeats that for the rest of the drag.
            If QueryGetFileDescriptorArray(CType(pDataObj, NativeMethods.IOleDataObject)) Then
                Dim dataObject As NativeMethods.IOleDataObject = CType(pDataObj, NativeMethods.IOleDataObject)

                ' we can handle a copy of file descriptor data
                Dim files() As NativeMethods.FILEDESCRIPTOR = GetFileDescriptorArray(dataObject)

                ' A descriptor format was advertised but yielded no entries. Fall back to
                ' CF_HDROP names. The effect is Copy even when no name is found.
                If files Is Nothing OrElse files.Length = 0 Then
                    cachedEffect = DragDropEffects.Copy
                    ' default filenames
                    Dim filenames() As String = GetFilenames(dataObject)

                    If (filenames.Length > 0) Then
                        ' Only the first name is passed to the owner, for feedback while
                        ' dragging.
                        owner.DragEnter(filenames(0))
                    End If
                Else
                    Dim filename As String = files(0).cFileName
                    cachedEffect = DragDropEffects.Copy
                    ' file descriptor filenames
                    owner.DragEnter(filename)
                End If
            End If

            ' This is the effect OLE shows the user. Every later DragOver returns the same
            ' cached value.
            pdwEffect = CType(cachedEffect, Integer)

            Return NativeMethods.S_OK
        Catch ex As Exception
            Throw New Exception("Error in the OLE Drag Enter.", ex)
        End Try
    End Function

    ''' <summary>
    ''' Called by OLE during the drag operation when the mouse is moving over the registered 
    ''' drop target. We can give userfeedback if the drop target is the owning control.
    ''' </summary>
    ''' <param name="grfKeyState">The current state of the keyboard modifier keys on the keyboard. Possible values can be any combination of the MK_ALT, MK_CONTROL, MK_SHIFT, MK_LBUTTON, MK_MBUTTON, and MK_RBUTTON flags, using a bitwise OR operation to combine the values.</param>
    ''' <param name="pt">The current cursor coordinates in screen coordinates.</param>
    ''' <param name="pdwEffect">The DragDropEffect effect that should occur if the drop were to happen.</param>
    ''' <returns>If the method succeeds, it returns S_OK.</returns>
    Private Function ole_OleDragOver(ByVal grfKeyState As Integer, ByVal pt As Long, ByRef pdwEffect As Integer) As Integer Implements NativeMethods.IOleDropTarget.OleDragOver
        Try
            ' use the cached drop effect read with the drag event
            pdwEffect = CType(cachedEffect, Integer)
            ' give user feedback if the drop is on the owning control
            owner.DragOver()
            Return NativeMethods.S_OK
        Catch ex As Exception
            Throw New Exception("Error in the OLE Drag Over.", ex)
        End Try
    End Function

    ''' <summary>
    ''' Called by OLE if the drag operation leaves the registered drop target.
    ''' </summary>
    ''' <returns>If the method succeeds, it returns S_OK.</returns>
    Private Function ole_OleDragLeave() As Integer Implements NativeMethods.IOleDropTarget.OleDragLeave
        Try
            ' Cleared so a drag that leaves and re-enters is evaluated again by DragEnter.
            cachedEffect = DragDropEffects.None
            owner.DragLeave()
            Return NativeMethods.S_OK
        Catch ex As Exception
            Throw New Exception("Error in the OLE Drag Leave.", ex)
        End Try
    End Function

    ''' <summary>
    ''' Called by OLE if a drop occurs on the registered drop target.
    ''' </summary>
    ''' <param name="pDataObj">The data object.</param>
    ''' <param name="grfKeyState">The current state of the keyboard modifier keys on the keyboard. Possible values can be any combination of the MK_ALT, MK_CONTROL, MK_SHIFT, MK_LBUTTON, MK_MBUTTON, and MK_RBUTTON flags, using a bitwise OR operation to combine the values.</param>
    ''' <param name="pt">The current cursor coordinates in screen coordinates.</param>
    ''' <param name="pdwEffect">The DragDropEffect effect that should occur if the drop were to happen.</param>
    ''' <returns>If the method succeeds, it returns S_OK.</returns>
    Private Function ole_OleDrop(ByVal pDataObj As Object, ByVal grfKeyState As Integer, ByVal pt As Long, ByRef pdwEffect As Integer) As Integer Implements NativeMethods.IOleDropTarget.OleDrop
        Try
            ' The effect becomes Copy only after every virtual file has been reported
            ' successfully.
            cachedEffect = DragDropEffects.None

            Dim dataObject As NativeMethods.IOleDataObject = CType(pDataObj, NativeMethods.IOleDataObject)

            Dim files() As NativeMethods.FILEDESCRIPTOR = GetFileDescriptorArray(dataObject)

            If files IsNot Nothing AndAlso files.Length > 0 Then
                ' try to copy to contents to streams or storages, we need this for virtual files
                Dim result As Long = CopyFileContents(CType(pDataObj, NativeMethods.IOleDataObject), files)
                ' On failure neither DragDrop nor Activate is called, and the source gets None
                ' as the effect.
                If NativeMethods.Succeeded(CInt(result)) Then
                    owner.DragDrop()
                    cachedEffect = DragDropEffects.Copy
                    owner.Activate()
                End If
            Else
                ' try to fallback on filenames
                Dim filenames() As String = GetFilenames(dataObject)
                Dim filename As String

                ' Every name is raised through FilenameDropped before owner.DragDrop runs, so
                ' handlers have all the names first. On this path cachedEffect stays None, so
                ' None is what pdwEffect returns.
                For Each filename In filenames
                    SaveFilename(filename)
                Next
                owner.DragDrop()
                owner.Activate()
            End If

            pdwEffect = CType(cachedEffect, Integer)

            Return NativeMethods.S_OK
        Catch ex As Exception
            Throw New Exception("Error in the OLE Drop.", ex)
        End Try
    End Function

    ''' <summary>
    ''' Get a file descriptor array of the currently dropping files.
    ''' </summary>
    ''' <param name="dataObject">The data object.</param>
    ''' <returns>The array of FILEDESCRIPTOR structures.</returns>
    Private Function GetFileDescriptorArray(ByVal dataObject As NativeMethods.IOleDataObject) As NativeMethods.FILEDESCRIPTOR()
        Try
            ' prepare the format
            Dim format As NativeMethods.FORMATETC
            Dim medium As NativeMethods.STGMEDIUM
            Dim structureType As Type
            Dim dropfiles As NativeMethods.FILEDESCRIPTOR()

            ' prefer unicode
            format = New NativeMethods.FORMATETC()
            format.cfFormat = CType(NativeMethods.ShellClipboardFormats.CFSTR_FILEDESCRIPTORW.Id, UShort)
            format.dwAspect = NativeMethods.DVASPECT.DVASPECT_CONTENT
            format.lindex = -1
            format.ptd = New IntPtr(0)
            format.tymed = NativeMethods.TYMED.TYMED_HGLOBAL

            medium = New NativeMethods.STGMEDIUM()

            ' Ask for the Unicode descriptors first. The ANSI request is made only when this
            ' one fails, and structureType records which one succeeded.
            If NativeMethods.Succeeded(dataObject.OleGetData(format, medium)) Then
                structureType = GetType(NativeMethods.FILEDESCRIPTORW)
            Else
                ' fallback to ansi
                format = New NativeMethods.FORMATETC()
                format.cfFormat = CType(NativeMethods.ShellClipboardFormats.CFSTR_FILEDESCRIPTORA.Id, UShort)
                format.dwAspect = NativeMethods.DVASPECT.DVASPECT_CONTENT
                format.lindex = -1
                format.ptd = New IntPtr(0)
                format.tymed = NativeMethods.TYMED.TYMED_HGLOBAL

                medium = New NativeMethods.STGMEDIUM()
                If NativeMethods.Succeeded(dataObject.OleGetData(format, medium)) Then
                    structureType = GetType(NativeMethods.FILEDESCRIPTORA)
                Else
                    ' If the source offers neither descriptor format, return an empty array
                    ' rather than Nothing. Callers treat an empty array as "no virtual files".
                    Return New NativeMethods.FILEDESCRIPTOR(-1) {}
                End If
            End If

            Dim hGlobal As New HandleRef(Nothing, medium.unionmember)
            Dim data As IntPtr = NativeMethods.GlobalLock(hGlobal)

            Try
                ' The first four bytes are the count of FILEDESCRIPTORs
                Dim files As NativeMethods.FILEGROUPDESCRIPTORW = CType(Marshal.PtrToStructure(data, GetType(NativeMethods.FILEGROUPDESCRIPTORW)), NativeMethods.FILEGROUPDESCRIPTORW)

                Dim fileCount As Integer = CInt(files.cItems)

                ' A count of 0 gives FILEDESCRIPTOR(-1), an empty array, and the loop below
                ' does not run.
                dropfiles = New NativeMethods.FILEDESCRIPTOR(fileCount - 1) {}

                ' move the pointer to the start of the array
                data = IntPtr.Add(data, 4)

                For fileIndex As Integer = 0 To fileCount - 1
                    Dim fileDescriptorA As NativeMethods.FILEDESCRIPTORA = CType(Marshal.PtrToStructure(data, GetType(NativeMethods.FILEDESCRIPTORA)), NativeMethods.FILEDESCRIPTORA)
                    Dim fileDescriptorW As NativeMethods.FILEDESCRIPTORW = CType(Marshal.PtrToStructure(data, GetType(NativeMethods.FILEDESCRIPTORW)), NativeMethods.FILEDESCRIPTORW)

                    dropfiles(fileIndex) = New NativeMethods.FILEDESCRIPTOR()

                    ' Both layouts are read at the same address, but only the one matching the
                    ' returned format is copied into the common FILEDESCRIPTOR.
                    If structureType Is GetType(NativeMethods.FILEDESCRIPTORW) Then
                        dropfiles(fileIndex).dwFlags = fileDescriptorW.dwFlags
                        dropfiles(fileIndex).clsid = fileDescriptorW.clsid
                        dropfiles(fileIndex).sizel = fileDescriptorW.sizel
                        dropfiles(fileIndex).pointl = fileDescriptorW.pointl
                        dropfiles(fileIndex).dwFileAttributes = fileDescriptorW.dwFileAttributes
                        dropfiles(fileIndex).ftCreationTime = fileDescriptorW.ftCreationTime
                        dropfiles(fileIndex).ftLastAccessTime = fileDescriptorW.ftLastAccessTime
                        dropfiles(fileIndex).ftLastWriteTime = fileDescriptorW.ftLastWriteTime
                        dropfiles(fileIndex).nFileSizeHigh = fileDescriptorW.nFileSizeHigh
                        dropfiles(fileIndex).nFileSizeLow = fileDescriptorW.nFileSizeLow
                        dropfiles(fileIndex).cFileName = fileDescriptorW.cFileName
                    Else
                        dropfiles(fileIndex).dwFlags = fileDescriptorA.dwFlags
                        dropfiles(fileIndex).clsid = fileDescriptorA.clsid
                        dropfiles(fileIndex).sizel = fileDescriptorA.sizel
                        dropfiles(fileIndex).pointl = fileDescriptorA.pointl
                        dropfiles(fileIndex).dwFileAttributes = fileDescriptorA.dwFileAttributes
                        dropfiles(fileIndex).ftCreationTime = fileDescriptorA.ftCreationTime
                        dropfiles(fileIndex).ftLastAccessTime = fileDescriptorA.ftLastAccessTime
                        dropfiles(fileIndex).ftLastWriteTime = fileDescriptorA.ftLastWriteTime
                        dropfiles(fileIndex).nFileSizeHigh = fileDescriptorA.nFileSizeHigh
                        dropfiles(fileIndex).nFileSizeLow = fileDescriptorA.nFileSizeLow
                        dropfiles(fileIndex).cFileName = fileDescriptorA.cFileName
                    End If

                    ' move the pointer to the next array element
                    data = IntPtr.Add(data, Marshal.SizeOf(structureType))
                Next
            Catch
                ' Any failure while walking the block yields an empty array instead of an
                ' exception, so callers fall back to CF_HDROP filenames.
                dropfiles = New NativeMethods.FILEDESCRIPTOR(-1) {}
            Finally
                ' Unlock before the medium is released, because ReleaseStgMedium frees the
                ' HGLOBAL this pointer came from. The Finally runs on both success and
                ' failure, so the block is never left locked.
                NativeMethods.GlobalUnlock(hGlobal)
                NativeMethods.ReleaseStgMedium(medium)
            End Try

            Return dropfiles
        Catch ex As Exception
            Throw New Exception("Unable to Get the File Descriptor Array.", ex)
        End Try
    End Function

    ''' <summary>
    ''' Copy the file contents of the current data object.
    ''' </summary>
    ''' <param name="dataObject">The data object.</param>
    ''' <param name="files">An array of filedescriptors.</param>
    ''' <returns>HRESULT of the copy operation.</returns>
    Private Function CopyFileContents(ByVal dataObject As NativeMethods.IOleDataObject, ByVal files As NativeMethods.FILEDESCRIPTOR()) As Long
        Try
            ' Starts as E_FAIL. If every entry is a directory, nothing is saved and the drop
            ' counts as failed.
            Dim result As Long = &H80004005
            Dim medium As New NativeMethods.STGMEDIUM()

            If files.Length > 0 Then
                For fileindex As Integer = 0 To files.Length - 1
                    Dim filename As String = files(fileindex).cFileName

                    ' do not save directories
                    If (files(fileindex).dwFileAttributes And NativeMethods.FILE_ATTRIBUTE_DIRECTORY) <> NativeMethods.FILE_ATTRIBUTE_DIRECTORY Then
                        ' try to copy the files
                        result = SaveToFile(dataObject, CType(NativeMethods.ShellClipboardFormats.CFSTR_FILECONTENTS, DataFormats.Format), fileindex, filename)

                        ' break if failed
                        If NativeMethods.Failed(result) Then
                            ' Stop at the first file that fails. Files already reported
                            ' through events stay reported, and the failing HRESULT is
                            ' returned.
                            Exit For
                        End If
                    End If
                Next
                NativeMethods.ReleaseStgMedium(medium)
            End If

            Return result
        Catch ex As Exception
            Throw New Exception("Unable to Copy the file contents.", ex)
        End Try
    End Function

    ''' <summary>
    ''' Saves the file content to the specified filneame.
    ''' </summary>
    ''' <param name="pdata">The data object.</param>
    ''' <param name="cfFormat">The data format.</param>
    ''' <param name="index">The data index or file index in a file descriptor array.</param>
    ''' <param name="filename">The filename to save the data to.</param>
    ''' <returns>HRESULT of the operation.</returns>
    Private Function SaveToFile(ByVal pdata As NativeMethods.IOleDataObject, ByVal cfFormat As DataFormats.Format, ByVal index As Integer, ByVal filename As String) As Long
        Try
            Dim result As Long ' HRESULT 
            Dim format As New NativeMethods.FORMATETC()
            Dim medium As New NativeMethods.STGMEDIUM()

            format.cfFormat = CType(cfFormat.Id, UShort)
            format.dwAspect = NativeMethods.DVASPECT.DVASPECT_CONTENT
            ' lindex picks the file whose contents are wanted by its position in the
            ' descriptor array. The index passed in must therefore follow the same order as
            ' the array.
            format.lindex = index
            ' The source may answer with any of these three kinds. The tymed on the returned
            ' medium says which one it chose.
            format.tymed = NativeMethods.TYMED.TYMED_HGLOBAL Or NativeMethods.TYMED.TYMED_ISTORAGE Or NativeMethods.TYMED.TYMED_ISTREAM

            result = pdata.OleGetData(format, medium)

            If NativeMethods.Failed(result) Then
                Return result
            End If

            Try
                Select Case medium.tymed
                    Case CType(NativeMethods.TYMED.TYMED_ISTREAM, Integer)
                        SaveStreamToStream(filename, CType(Marshal.GetTypedObjectForIUnknown(medium.unionmember, GetType(NativeMethods.IStream)), NativeMethods.IStream))

                    Case CType(NativeMethods.TYMED.TYMED_ISTORAGE, Integer)
                        SaveStorageToStream(filename, CType(Marshal.GetTypedObjectForIUnknown(medium.unionmember, GetType(NativeMethods.IStorage)), NativeMethods.IStorage))
                    Case CType(NativeMethods.TYMED.TYMED_HGLOBAL, Integer)
                    Case Else
                End Select
            Catch
                ' An exception from a StreamDropped or StorageDropped handler is turned into
                ' E_FAIL. This makes CopyFileContents stop at this file, and the medium is
                ' still released below.
                result = &H80004005
            End Try

            ' The medium is released as soon as the handlers return. Handlers should therefore
            ' read the stream or storage while the event is running.
            NativeMethods.ReleaseStgMedium(medium)

            Return result
        Catch ex As Exception
            Throw New Exception("Unable to save to file.", ex)
        End Try
    End Function


    ''' <summary>
    ''' Event is fired if a virtual file get dropped.
    ''' </summary>
    Public Event StorageDropped As StorageDroppedHandler

    ''' <summary>
    ''' Event is fired if a virtual file get dropped.
    ''' </summary>
    Public Event StreamDropped As StreamDroppedHandler

    ''' <summary>
    ''' Event is fired if a real shell file get dropped.
    ''' </summary>
    Public Event FilenameDropped As FilenameDroppedHandler

    ''' <summary>
    ''' Raise the FilenameDropped event.
    ''' </summary>
    ''' <param name="filename">The filename of the dropped file.</param>
    Public Sub SaveFilename(ByVal filename As String)
        Try
            ' Handlers run synchronously inside the OLE callback. Any exception they throw is
            ' wrapped and passed back up through the drop method.
            RaiseEvent FilenameDropped(Me, filename)
        Catch ex As Exception
            Throw New Exception("Unable to Raise event FilenameDropped.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raise the StreamDropped event.
    ''' </summary>
    ''' <param name="filename">The filename of the dropped file.</param>
    ''' <param name="stream">The stream of the dropped file.</param>
    Public Sub SaveStreamToStream(ByVal filename As String, ByVal stream As NativeMethods.IStream)
        Try
            RaiseEvent StreamDropped(Me, filename, stream)
        Catch ex As Exception
            Throw New Exception("Unable to Raise event StreamDropped.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raise the StorageDropped event.
    ''' </summary>
    ''' <param name="filename">The filename of the dropped file.</param>
    ''' <param name="storage">The storage of the dropped file.</param>
    Public Sub SaveStorageToStream(ByVal filename As String, ByVal storage As NativeMethods.IStorage)
        Try
            RaiseEvent StorageDropped(Me, filename, storage)
        Catch ex As Exception
            Throw New Exception("Unable to Raise event StorageDropped.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Test for the presence of a CFSTR_FILEDESCRIPTORW or CFSTR_FILEDESCRIPTORA 
    ''' data format object.
    ''' </summary>
    ''' <param name="dataObject">The data object.</param>
    ''' <returns>True if present, false otherwise.</returns>
    Private Function QueryGetFileDescriptorArray(ByVal dataObject As NativeMethods.IOleDataObject) As Boolean
        Try
            Dim format As New NativeMethods.FORMATETC()

            ' Either format makes this return True. The ANSI format is checked first here,
            ' while GetFileDescriptorArray prefers Unicode when it reads the data.
            format.cfFormat = CType(NativeMethods.ShellClipboardFormats.CFSTR_FILEDESCRIPTORA.Id, UShort)
            format.dwAspect = NativeMethods.DVASPECT.DVASPECT_CONTENT
            format.lindex = -1
            format.ptd = New IntPtr(0)
            format.tymed = NativeMethods.TYMED.TYMED_HGLOBAL

            If NativeMethods.Succeeded(dataObject.OleQueryGetData(format)) Then
                Return True
            End If

            format.cfFormat = CType(NativeMethods.ShellClipboardFormats.CFSTR_FILEDESCRIPTORW.Id, UShort)
            format.dwAspect = NativeMethods.DVASPECT.DVASPECT_CONTENT
            format.lindex = -1
            format.ptd = New IntPtr(0)
            format.tymed = NativeMethods.TYMED.TYMED_HGLOBAL

            If NativeMethods.Succeeded(dataObject.OleQueryGetData(format)) Then
                Return True
            End If

            Return False
        Catch ex As Exception
            Throw New Exception("Unable to query get file descriptor array.", ex)
        End Try
    End Function

End Class
