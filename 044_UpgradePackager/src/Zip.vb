' Wraps SharpZipLib to pack and unpack single files as ZIP or BZip2. Each method reports failure
' by returning False with the exception message in erMsg instead of throwing, so callers must
' check the result. ZIP output holds one entry, and extraction reads only the first entry of an
' archive. The two-argument CompressZip derives a target name and hands off to the three-argument
' overload.
Imports System.IO
Imports ICSharpCode.SharpZipLib.BZip2


Public Class Zip

  Public Function CompressZip(ByRef erMsg As String, ByVal SourceFileName As String) As Boolean
        Try
            Dim destFi As FileInfo = New FileInfo(SourceFileName)

            ' For C:\pkg\app.exe the archive becomes C:\pkg\app.exe.zip, beside the source.
            Dim DestFileName As String = destFi.FullName & ".zip"
            CompressZip = CompressZip(erMsg, SourceFileName, DestFileName)
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

  End Function

  Public Function CompressZip(ByRef erMsg As String, ByVal SourceFileName As String, ByVal DestFileName As String) As Boolean
    Try
      Dim fi As FileInfo = New FileInfo(SourceFileName)
      Dim Fo As FileStream
      Dim zos As ICSharpCode.SharpZipLib.Zip.ZipOutputStream
      Dim buff() As Byte
      Dim entry As ICSharpCode.SharpZipLib.Zip.ZipEntry

      zos = New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(DestFileName))
      zos.SetLevel(9)

      Fo = File.OpenRead(SourceFileName)
      ' ReDim takes an upper bound, so Length - 1 sizes the buffer to exactly Length bytes, and
      ' the whole file is held in memory.
      ReDim buff(Fo.Length - 1)
      Fo.Read(buff, 0, buff.Length)

      ' The entry is named with the source path exactly as passed in.
      entry = New ICSharpCode.SharpZipLib.Zip.ZipEntry(SourceFileName)
      entry.DateTime = DateTime.Now
      entry.Size = Fo.Length

      Fo.Flush()
      Fo.Close()

      zos.PutNextEntry(entry)
      zos.Write(buff, 0, buff.Length)
      zos.Flush()

      zos.Finish()
      zos.Close()

    Catch ex As Exception
      erMsg = ex.Message
      Return False
    End Try

    Return True
  End Function

  Function DeCompressZIP(ByRef erMsg As String, ByVal SourceFileName As String, ByVal DestFileName As String) As Boolean
    Dim Buff As Integer
    Dim size As Integer
    Try
      Dim zis As ICSharpCode.SharpZipLib.Zip.ZipInputStream
      Dim data(2048) As Byte


      zis = New ICSharpCode.SharpZipLib.Zip.ZipInputStream(File.OpenRead(SourceFileName))

      Dim Fo As New FileStream(DestFileName, FileMode.Create)

      Dim entry As ICSharpCode.SharpZipLib.Zip.ZipEntry
      ' Only this first entry is extracted, and any later entries are ignored.
      entry = zis.GetNextEntry()

      Try
        ' Copies in 2048-byte chunks until the running total reaches the entry's declared size.
        Do While size < entry.Size
          Buff = zis.Read(data, 0, 2048)
          ' An archive that ends before the entry's declared size fails instead of reading nothing forever.
          If Buff = 0 Then Throw New EndOfStreamException("The archive ends before the end of " & entry.Name)
          Fo.Write(data, 0, Buff)
          size = size + Buff
        Loop
      Catch ex As Exception
        ' A broken or cut-off archive is reported, after the files are released, not shown as extracted.
        Fo.Close()
        zis.Close()
        ' Rethrowing lets the outer handler fill erMsg and return False.
        Throw
      End Try

      Fo.Flush()
      Fo.Close()
      Fo.Dispose()

      zis.Flush()
      zis.Close()
      zis.Dispose()

      entry = Nothing
    Catch exx As Exception
      erMsg = exx.Message
      Return False
    End Try
    Return True
  End Function


  Public Function CompressBZIP(ByRef erMsg As String, ByVal SourceFileName As String) As Boolean
    Try
      Dim fi, OutFileInfo As FileStream
      fi = File.OpenRead(SourceFileName)
      ' The output name is the source path with .bz appended.
      OutFileInfo = File.Create(SourceFileName & ".bz")
      BZip2.Compress(fi, OutFileInfo, True, 4026)
      fi.Close()
    Catch ex As Exception
      erMsg = ex.Message
      Return False

    End Try
    Return True
  End Function


  Public Function DeCompressBZIP(ByRef erMsg As String, ByVal SourceFileName As String, ByVal DestFileName As String) As Boolean
    Try
      Dim fi, outFileInfo As FileStream
      fi = File.OpenRead(SourceFileName)
      ' The output goes into the source's directory, named by DestFileName without its directory
      ' or last extension: source C:\a\p.bz with destination D:\x\setup.exe.bz gives
      ' C:\a\setup.exe.
      outFileInfo = File.Create(Path.GetDirectoryName(SourceFileName) & "\" & Path.GetFileNameWithoutExtension(DestFileName))
      BZip2.Decompress(fi, outFileInfo, True)
      fi.Close()
      outFileInfo.Close()
      fi.Dispose()
      outFileInfo.Dispose()
      outFileInfo = Nothing
    Catch ex As Exception
      erMsg = ex.Message
      Return False
    End Try
    Return True
  End Function

End Class
