' Declares the COM and Win32 pieces needed to accept files dragged in from the shell: OLE drop
' callbacks, the data-object calls that fetch a format into a storage medium, and the descriptor
' layouts that name each dragged file. A drop's data is asked for as a FORMATETC and arrives in a
' STGMEDIUM, whose global memory is read between GlobalLock and GlobalUnlock and then freed with
' ReleaseStgMedium. The result reaches the rest of the program through the three dropped-handler
' delegates, as a file name, a stream or a storage.
Imports System.Runtime.InteropServices
Imports System.Text

' What FileDropTarget (DocumentManagementSupport.vb) uses and no file held: the OLE drop-target
' and data-object interfaces, their structures, and the Win32 calls that read dropped files.

''' <summary>
''' The control a FileDropTarget works for: told when a drag enters, moves, leaves and drops.
''' </summary>
Friend Interface IDropTargetControl
    ''' <summary>
    ''' Receives the name of the file being dragged, so the control can show it before the drop.
    ''' </summary>
    Sub DragEnter(ByVal filename As String)
    Sub DragOver()
    Sub DragLeave()
    Sub DragDrop()
    Sub Activate()
End Interface

''' <summary>
''' A drop is reported in one of three ways: a path on disk, or a COM stream or storage for content
''' that has no file of its own.
''' </summary>
Friend Delegate Sub FilenameDroppedHandler(ByVal sender As Object, ByVal filename As String)
Friend Delegate Sub StreamDroppedHandler(ByVal sender As Object, ByVal filename As String, ByVal stream As NativeMethods.IStream)
Friend Delegate Sub StorageDroppedHandler(ByVal sender As Object, ByVal filename As String, ByVal storage As NativeMethods.IStorage)

Friend NotInheritable Class NativeMethods

    ''' <summary>
    ''' Private so the class is never created; all its members are Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Const S_OK As Integer = 0
    ''' <summary>
    ''' The standard clipboard format for a list of file paths, read with DragQueryFile.
    ''' </summary>
    Public Const CF_HDROP As UShort = 15
    Public Const FILE_ATTRIBUTE_DIRECTORY As Integer = &H10

    Public Enum DVASPECT
        DVASPECT_CONTENT = 1
        DVASPECT_THUMBNAIL = 2
        DVASPECT_ICON = 4
        DVASPECT_DOCPRINT = 8
    End Enum

    ''' <summary>
    ''' Flags, so one request can accept several media, for example TYMED_HGLOBAL Or TYMED_ISTREAM
    ''' gives 5.
    ''' </summary>
    <Flags()>
    Public Enum TYMED
        TYMED_NULL = 0
        TYMED_HGLOBAL = 1
        TYMED_FILE = 2
        TYMED_ISTREAM = 4
        TYMED_ISTORAGE = 8
    End Enum

    ''' <summary>The shell's clipboard formats for dropped files, registered by name.</summary>
    Public NotInheritable Class ShellClipboardFormats
        ''' <summary>
        ''' GetFormat registers the name if it is not yet known and returns the same format id for
        ''' the rest of the session.
        ''' </summary>
        Public Shared ReadOnly Property CFSTR_FILENAMEW As DataFormats.Format
            Get
                Return DataFormats.GetFormat("FileNameW")
            End Get
        End Property
        Public Shared ReadOnly Property CFSTR_FILEDESCRIPTORW As DataFormats.Format
            Get
                Return DataFormats.GetFormat("FileGroupDescriptorW")
            End Get
        End Property
        Public Shared ReadOnly Property CFSTR_FILEDESCRIPTORA As DataFormats.Format
            Get
                Return DataFormats.GetFormat("FileGroupDescriptor")
            End Get
        End Property
        Public Shared ReadOnly Property CFSTR_FILECONTENTS As DataFormats.Format
            Get
                Return DataFormats.GetFormat("FileContents")
            End Get
        End Property
    End Class

    Public Shared Function Succeeded(ByVal hr As Integer) As Boolean
        ' Any non-negative HRESULT counts as success, so S_FALSE (1) passes as well as S_OK.
        Return hr >= 0
    End Function

    ''' <summary>True when the severity bit (bit 31) of the HRESULT is set.</summary>
    Public Shared Function Failed(ByVal hr As Long) As Boolean
        ' An Integer HRESULT widened to Long is sign-extended, so a negative code still has bit 31
        ' set and is reported as failed.
        Return (hr And &H80000000L) <> 0
    End Function

    <StructLayout(LayoutKind.Sequential)>
    Public Class FORMATETC
        Public cfFormat As UShort
        Public ptd As IntPtr
        Public dwAspect As Integer
        Public lindex As Integer
        Public tymed As Integer
    End Class

    <StructLayout(LayoutKind.Sequential)>
    Public Class STGMEDIUM
        Public tymed As Integer
        Public unionmember As IntPtr
        Public pUnkForRelease As IntPtr
    End Class

    <StructLayout(LayoutKind.Sequential)>
    Public Structure SIZEL
        Public cx As Integer
        Public cy As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure POINTL
        Public x As Integer
        Public y As Integer
    End Structure

    ''' <summary>One dropped file, read from either the Unicode or the ANSI descriptor.</summary>
    Public Structure FILEDESCRIPTOR
        Public dwFlags As Integer
        Public clsid As Guid
        Public sizel As SIZEL
        Public pointl As POINTL
        Public dwFileAttributes As Integer
        Public ftCreationTime As ComTypes.FILETIME
        Public ftLastAccessTime As ComTypes.FILETIME
        Public ftLastWriteTime As ComTypes.FILETIME
        Public nFileSizeHigh As Integer
        Public nFileSizeLow As Integer
        Public cFileName As String
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Public Structure FILEDESCRIPTORW
        Public dwFlags As Integer
        Public clsid As Guid
        Public sizel As SIZEL
        Public pointl As POINTL
        Public dwFileAttributes As Integer
        Public ftCreationTime As ComTypes.FILETIME
        Public ftLastAccessTime As ComTypes.FILETIME
        Public ftLastWriteTime As ComTypes.FILETIME
        Public nFileSizeHigh As Integer
        Public nFileSizeLow As Integer
        ''' <summary>
        ''' The name is an inline buffer of 260 characters; here that is 520 bytes of UTF-16, so a
        ''' walk through the array steps over the whole buffer from one entry to the next.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)>
        Public cFileName As String
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Public Structure FILEDESCRIPTORA
        Public dwFlags As Integer
        Public clsid As Guid
        Public sizel As SIZEL
        Public pointl As POINTL
        Public dwFileAttributes As Integer
        Public ftCreationTime As ComTypes.FILETIME
        Public ftLastAccessTime As ComTypes.FILETIME
        Public ftLastWriteTime As ComTypes.FILETIME
        Public nFileSizeHigh As Integer
        Public nFileSizeLow As Integer
        ''' <summary>
        ''' The same 260 characters take 260 bytes here, so this entry is shorter than the Unicode
        ''' one and the two layouts cannot share offsets.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)>
        Public cFileName As String
    End Structure

    ''' <summary>The count at the head of a file group descriptor; the descriptors follow it.</summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure FILEGROUPDESCRIPTORW
        ''' <summary>
        ''' Four bytes long, so the first descriptor starts at offset 4 of the locked memory.
        ''' </summary>
        Public cItems As UInteger
    End Structure

    <ComImport(), Guid("00000122-0000-0000-C000-000000000046"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IOleDropTarget
        ''' <summary>
        ''' PreserveSig returns the HRESULT instead of raising it; the POINTL is passed by value
        ''' packed into one 8-byte Long.
        ''' </summary>
        <PreserveSig()> Function OleDragEnter(<[In](), MarshalAs(UnmanagedType.Interface)> ByVal pDataObj As Object, <[In](), MarshalAs(UnmanagedType.U4)> ByVal grfKeyState As Integer, <[In]()> ByVal pt As Long, <[In](), Out()> ByRef pdwEffect As Integer) As Integer
        <PreserveSig()> Function OleDragOver(<[In](), MarshalAs(UnmanagedType.U4)> ByVal grfKeyState As Integer, <[In]()> ByVal pt As Long, <[In](), Out()> ByRef pdwEffect As Integer) As Integer
        <PreserveSig()> Function OleDragLeave() As Integer
        <PreserveSig()> Function OleDrop(<[In](), MarshalAs(UnmanagedType.Interface)> ByVal pDataObj As Object, <[In](), MarshalAs(UnmanagedType.U4)> ByVal grfKeyState As Integer, <[In]()> ByVal pt As Long, <[In](), Out()> ByRef pdwEffect As Integer) As Integer
    End Interface

    ''' <summary>IDataObject, as far as its first three methods (the order is the COM table's).</summary>
    <ComImport(), Guid("0000010E-0000-0000-C000-000000000046"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IOleDataObject
        ''' <summary>
        ''' The filled medium belongs to the caller, who frees it with ReleaseStgMedium once done.
        ''' </summary>
        <PreserveSig()> Function OleGetData(<[In]()> ByVal pFormatetc As FORMATETC, <Out()> ByVal pMedium As STGMEDIUM) As Integer
        <PreserveSig()> Function OleGetDataHere(<[In]()> ByVal pFormatetc As FORMATETC, <[In](), Out()> ByVal pMedium As STGMEDIUM) As Integer
        <PreserveSig()> Function OleQueryGetData(<[In]()> ByVal pFormatetc As FORMATETC) As Integer
    End Interface

    <ComImport(), Guid("0000000C-0000-0000-C000-000000000046"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IStream
    End Interface

    <ComImport(), Guid("0000000B-0000-0000-C000-000000000046"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IStorage
    End Interface

    <DllImport("shell32.dll", CharSet:=CharSet.Auto)>
    Public Shared Function DragQueryFile(ByVal hDrop As HandleRef, ByVal iFile As Integer, ByVal lpszFile As StringBuilder, ByVal cch As Integer) As Integer
    End Function

    <DllImport("kernel32.dll", ExactSpelling:=True)>
    Public Shared Function GlobalLock(ByVal handle As HandleRef) As IntPtr
    End Function

    <DllImport("kernel32.dll", ExactSpelling:=True)>
    Public Shared Function GlobalUnlock(ByVal handle As HandleRef) As Boolean
    End Function

    <DllImport("ole32.dll", ExactSpelling:=True)>
    Public Shared Sub ReleaseStgMedium(ByVal pmedium As STGMEDIUM)
    End Sub

End Class
