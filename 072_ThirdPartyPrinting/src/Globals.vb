' Shared helpers for the application: a lazily created holder object backs the DT property and
' KillDT, alongside default gradient colours, MD5 hex hashing, zipping a list of files, reading
' file bytes and Base64 conversion. DT reads and writes go through the same holder, so KillDT
' clears what DT returns afterwards.
Imports System.Reflection
Imports System.Text

Module Globals
    Private mg As Common_Objects.MiniGlobals

    ''' <summary>
    ''' Creates the holder on first access and returns that same instance afterwards, so DT and
    ''' KillDT share one object.
    ''' </summary>
    Private ReadOnly Property MIN As Common_Objects.MiniGlobals
        Get
            If mg Is Nothing Then
                mg = New Common_Objects.MiniGlobals
            End If
            Return mg
        End Get
    End Property

    Public gGradientUpperLeftColor As Color = Color.White
    Public gGradientLowerRightColor As Color = Color.FromArgb(168, 167, 111)


    Public Property DT() As CaliberData.Data
        Get
            Return MIN.DT
        End Get
        Set(ByVal value As CaliberData.Data)
            MIN.DT = value
        End Set
    End Property

    ''' <summary>
    ''' Disposes the current data object and sets it to Nothing, so DT returns Nothing until
    ''' assigned again; a second call does nothing because of the Nothing check.
    ''' </summary>
    Public Sub KillDT()
        If MIN.DT IsNot Nothing Then
            MIN.DT.Dispose()
            MIN.DT = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Bytes come from the system default code page; each of the 16 hash bytes becomes two
    ''' lowercase hex digits, giving 32 characters.
    ''' </summary>
    Public Function GetMD5HashData(ByVal data As String) As String

        Dim hash As Byte() = System.Security.Cryptography.MD5.Create().ComputeHash(System.Text.Encoding.[Default].GetBytes(data))
        Dim stringBuilder As New StringBuilder()
        For i As Integer = 0 To hash.Length - 1
            stringBuilder.Append(hash(i).ToString("x2"))
        Next

        Return stringBuilder.ToString()
    End Function

    Public Sub PaintGradient(rect As Rectangle, ByRef e As PaintEventArgs)
    End Sub

    Public Function ZipTheseFiles(destZipFile As String, files As List(Of String), ByRef erMsg As String) As Boolean
        Dim zip As ICSharpCode.SharpZipLib.Zip.ZipFile = Nothing
        Try
            zip = ICSharpCode.SharpZipLib.Zip.ZipFile.Create(destZipFile)


            zip.BeginUpdate()
            For Each file As String In files
                ' Each file is stored under the text after its last backslash, e.g. C:\out\a.pdf
                ' becomes a.pdf; a path with no backslash gives -1 + 1 = 0, so the whole path is
                ' used.
                zip.Add(file, file.Substring(file.LastIndexOf("\") + 1))
            Next

            zip.CommitUpdate()
            zip.Close()
            zip = Nothing
            GCwrap.Collect()
            GCwrap.WaitForPendingFinalizers()
            Return True
        Catch ex As Exception
            ' Returns the full exception text through erMsg and closes the archive if it was
            ' created before the failure.
            erMsg = ex.ToString
            If zip IsNot Nothing Then zip.Close()
            Return False
        End Try
    End Function

    Public Function GetFile(file As String) As Byte()
        Return System.IO.File.ReadAllBytes(file)
    End Function

    Public Function ConvertByteArrayToHexString(bin As Byte()) As String
        ' Produces Base64 text, which ConvertHexStringToByteArray decodes back to the same bytes.
        Return Convert.ToBase64String(bin)
    End Function
    Public Function ConvertHexStringToByteArray(str As String) As Byte()
        Return Convert.FromBase64String(str)
    End Function


End Module
