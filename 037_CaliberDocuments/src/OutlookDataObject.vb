Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports ComTypes = System.Runtime.InteropServices.ComTypes

''' <summary>
''' Reads attachments dragged or pasted from a mail program. The data carries them as virtual files:
''' "FileGroupDescriptorW" (or "FileGroupDescriptor") lists their names and "FileContents" holds one
''' stream per file, fetched by its index. GetData gives the names as String() and the contents as
''' MemoryStream(); any other format is read as it is.
''' </summary>
Public Class OutlookDataObject

    Private Const DescriptorSize As Integer = 592      ' FILEDESCRIPTORW
    Private Const DescriptorSizeAnsi As Integer = 332  ' FILEDESCRIPTORA
    Private Const NameOffset As Integer = 72           ' cFileName follows the flags, CLSID, sizes, times and file size

    Private ReadOnly mData As IDataObject

    Public Sub New(ByVal data As IDataObject)
        If data Is Nothing Then Throw New ArgumentNullException("data")
        mData = data
    End Sub

    Public Function GetData(ByVal format As String) As Object
        Select Case format
            Case "FileGroupDescriptorW", "FileGroupDescriptor"
                ' The wide descriptor is read when present, else the ANSI one.
                Dim unicode As Boolean = mData.GetDataPresent("FileGroupDescriptorW")
                Return ReadNames(TryCast(mData.GetData(If(unicode, "FileGroupDescriptorW", "FileGroupDescriptor")), MemoryStream), unicode)
            Case "FileContents"
                Dim names As String() = CType(GetData("FileGroupDescriptorW"), String())
                Dim contents(names.Length - 1) As MemoryStream
                For i As Integer = 0 To names.Length - 1
                    contents(i) = GetContents(i)
                Next
                Return contents
            Case Else
                Return mData.GetData(format)
        End Select
    End Function

    ''' <summary>The names in a file group descriptor: a count, then one fixed-size record per file.</summary>
    Private Shared Function ReadNames(ByVal stream As MemoryStream, ByVal unicode As Boolean) As String()
        If stream Is Nothing Then Return New String() {}
        Dim bytes As Byte() = stream.ToArray()
        Dim count As Integer = BitConverter.ToInt32(bytes, 0)
        Dim size As Integer = If(unicode, DescriptorSize, DescriptorSizeAnsi)
        Dim names(count - 1) As String
        For i As Integer = 0 To count - 1
            Dim start As Integer = 4 + i * size + NameOffset
            Dim name As String = If(unicode, Encoding.Unicode.GetString(bytes, start, 520), Encoding.Default.GetString(bytes, start, 260))
            Dim cut As Integer = name.IndexOf(ChrW(0))
            names(i) = If(cut >= 0, name.Substring(0, cut), name)
        Next
        Return names
    End Function

    ''' <summary>
    ''' The contents of file i. A data object built in the program holds the streams as an array;
    ''' from a mail program they come through COM, the index in FORMATETC.lindex. Where COM gives
    ''' nothing, the single stream the data object holds stands for the first file.
    ''' </summary>
    Private Function GetContents(ByVal index As Integer) As MemoryStream
        Dim held As Object = mData.GetData("FileContents")
        If TypeOf held Is MemoryStream() Then Return CType(held, MemoryStream())(index)
        Dim com As ComTypes.IDataObject = TryCast(mData, ComTypes.IDataObject)
        If com IsNot Nothing Then
            Dim fmt As New ComTypes.FORMATETC With {
                .cfFormat = CShort(DataFormats.GetFormat("FileContents").Id),
                .dwAspect = ComTypes.DVASPECT.DVASPECT_CONTENT,
                .lindex = index,
                .tymed = ComTypes.TYMED.TYMED_ISTREAM Or ComTypes.TYMED.TYMED_HGLOBAL}
            Dim medium As ComTypes.STGMEDIUM
            Dim fetched As Boolean = False
            Try
                com.GetData(fmt, medium)
                fetched = True
            Catch ex As Exception When TypeOf held Is MemoryStream AndAlso index = 0
            End Try
            If fetched Then
                Try
                    Return ReadMedium(medium)
                Finally
                    ReleaseStgMedium(medium)
                End Try
            End If
        End If
        If TypeOf held Is MemoryStream AndAlso index = 0 Then Return CType(held, MemoryStream)
        Throw New InvalidOperationException("The dragged data holds no contents for file " & index & ".")
    End Function

    Private Shared Function ReadMedium(ByVal medium As ComTypes.STGMEDIUM) As MemoryStream
        Dim result As New MemoryStream
        If medium.tymed = ComTypes.TYMED.TYMED_ISTREAM Then
            Dim stream As ComTypes.IStream = CType(Marshal.GetObjectForIUnknown(medium.unionmember), ComTypes.IStream)
            Dim stat As ComTypes.STATSTG
            stream.Stat(stat, 0)
            Dim buffer(CInt(stat.cbSize) - 1) As Byte
            stream.Read(buffer, buffer.Length, IntPtr.Zero)
            result.Write(buffer, 0, buffer.Length)
        ElseIf medium.tymed = ComTypes.TYMED.TYMED_HGLOBAL Then
            Dim size As Integer = CInt(GlobalSize(medium.unionmember).ToUInt32())
            Dim buffer(size - 1) As Byte
            Marshal.Copy(GlobalLock(medium.unionmember), buffer, 0, size)
            GlobalUnlock(medium.unionmember)
            result.Write(buffer, 0, size)
        End If
        result.Position = 0
        Return result
    End Function

    <DllImport("ole32.dll")> Private Shared Sub ReleaseStgMedium(ByRef medium As ComTypes.STGMEDIUM)
    End Sub
    <DllImport("kernel32.dll")> Private Shared Function GlobalLock(ByVal handle As IntPtr) As IntPtr
    End Function
    <DllImport("kernel32.dll")> Private Shared Function GlobalUnlock(ByVal handle As IntPtr) As Boolean
    End Function
    <DllImport("kernel32.dll")> Private Shared Function GlobalSize(ByVal handle As IntPtr) As UIntPtr
    End Function

End Class
