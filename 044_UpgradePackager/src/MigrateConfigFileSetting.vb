' Copies one key's value between XML config files that hold settings as `<add key="..."
' value="..."/>` lines, and can add a cache-disabling location block to a config file. The two
' copy methods run the same way. They scan the source line by line for the first non-empty value
' of the named key and may switch http: to https:. They then stream the destination into a sibling
' ".new" file with matching lines rewritten, and finally swap that file in for the destination.
' The single-argument InsertSection reads its file once whole and once line by line, then writes
' the result back. Every method reports failure through ermsg and a False return.
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.IO
''' <summary>
''' Holds no fields; each call opens and closes its own readers and writers, so calls do not share
''' state.
''' </summary>
Public Class MigrateConfigFileSetting


    ''' <summary>
    ''' Takes the value of sourcesettingname from sourcefilename and writes it into every
    ''' destsettingname line of destfilename. ermsg is set only on a False return. True does not
    ''' mean a change was made.
    ''' </summary>
    Public Function MigrateFileSetting(ByVal sourcefilename As String, ByVal destfilename As String, ByVal sourcesettingname As String, ByVal destsettingname As String, ByVal forceHTTPS As Boolean, ByRef ermsg As String)
        Try

            ' Defaults apply only when all four names are empty; if some are empty and others are
            ' not, nothing is filled in.
            If sourcefilename = "" And destfilename = "" And sourcesettingname = "" And destsettingname = "" Then

                sourcefilename = "C:\Users\sample.user\Desktop\Caliber Web Config Files\originalOLDStyle.config"
                destfilename = "C:\Users\sample.user\Desktop\Caliber Web Config Files\caliberportal.config"
                sourcesettingname = "APIServiceUrl"
                destsettingname = "APIServiceUrl"

            End If
            ' The empty branch means "continue"; both files must exist before either is opened.
            If File.Exists(sourcefilename) And File.Exists(destfilename) Then

            Else
                ermsg = "one or both files are missing"
                Return False
            End If
            ' Empty means no usable value has been found yet; later steps test this same string to
            ' decide whether to write anything.
            Dim stumpstring = ""

            Dim sfile As New StreamReader(sourcefilename)
            Do While sfile.EndOfStream = False
                Dim cline As String = sfile.ReadLine
                ' Only lines starting with "<add key" after trimming are examined. Key and value
                ' must sit on one line, key first, in double quotes.
                If cline.Trim.ToLower.StartsWith("<add key") Then

                    ' Needs at least one character before " key=", so "<add" or indentation
                    ' satisfies it. Captures from the first quote after key= and after value=, up
                    ' to the next quote. For `  <add key="A" value="abc" />` keyname is A and
                    ' value is abc. If there is no match, both groups are empty strings.
                    Dim ic As New Regex(".+? key=\""(?<keyname>.+?)\"".+?value=\""(?<value>.+?)\""")
                    Dim m1 As Match = ic.Match(cline)
                    Dim settingvalue As String = ""
                    Dim setname As String = m1.Groups("keyname").Value
                    settingvalue = m1.Groups("value").Value

                    ' Key names are compared trimmed and case-insensitively.
                    If setname.Trim.ToLower = sourcesettingname.Trim.ToLower Then
                        stumpstring = settingvalue
                    End If
                End If
                ' The first non-empty match ends the scan. A matching key with an empty value
                ' keeps the search going.
                If stumpstring <> "" Then
                    Exit Do
                End If
            Loop
            sfile.Close()
            sfile.Dispose()

            sfile = Nothing
            ' StartsWith is case-sensitive here, so "HTTP:" is left alone. Replace changes every
            ' "http:" in the value, not just the prefix.
            If stumpstring.StartsWith("http:") And forceHTTPS Then
                stumpstring = stumpstring.Replace("http:", "https:")
            End If
            ' If the source key is absent or empty, the destination is left untouched and True is
            ' still returned.
            If stumpstring <> "" Then

                ' A leftover .new file is removed because FileMode.CreateNew throws if it exists.
                If File.Exists(destfilename & ".new") Then
                    File.Delete(destfilename & ".new")
                End If
                ' The rewritten copy is built beside the destination, so the destination stays
                ' intact until the swap below.
                Dim fs As New FileStream(destfilename & ".new", FileMode.CreateNew)
                ' The variable that read the source is reused here to read the destination.
                sfile = New StreamReader(destfilename)

                Dim sw As New StreamWriter(fs)

                Do While sfile.EndOfStream = False
                    Dim cline As String = ""

                    cline = sfile.ReadLine

                    If cline.Trim.ToLower.StartsWith("<add key") Then
                        'create groups in pattern so the we can swop setting ability
                        'groups ("begin") (middle) ("end")
                        Dim ic As New Regex("(?<begin>.+? key=\"")(?<keyname>.+?)(?<middle>\"".+?value=\"")(?<value>.+?)(?<end>\"".+)")
                        Dim m1 As Match = ic.Match(cline)
                        Dim setname As String = m1.Groups("keyname").Value
                        Dim settingvalue As String = m1.Groups("value").Value

                        ' Every destination line with this key is replaced, not only the first.
                        If setname.Trim.ToLower = destsettingname.Trim.ToLower Then
                            ' Rebuilds the line with the new value; keyname keeps its original
                            ' spelling and case even though the match ignored case.
                            cline = m1.Groups("begin").Value & m1.Groups("keyname").Value & m1.Groups("middle").Value & stumpstring & m1.Groups("end").Value
                        End If
                    End If


                    ' Each line is rewritten with the writer's newline, so a file without a final
                    ' newline gains one.
                    sw.WriteLine(cline)

                Loop
                ' Flushing before closing pushes buffered text into the .new file before it is
                ' copied over the destination.
                sw.Flush()
                sw.Close()
                sfile.Close()
                ' Dispose after Close is wrapped so that any exception it raises cannot turn a
                ' completed rewrite into a False result.
                Try
                    sw.Dispose()
                Catch ex As Exception

                End Try
                Try
                    sfile.Dispose()
                Catch ex As Exception

                End Try
                Try
                    fs.Dispose()
                Catch ex As Exception

                End Try
                sw = Nothing
                sfile = Nothing
                fs = Nothing
            End If
            ' The swap runs only when a value was written, and it happens in three steps: delete,
            ' copy, then remove the temporary file.
            If stumpstring <> "" Then
                ' File.Copy without overwrite would throw on an existing target, so the
                ' destination is deleted first. Between these steps the destination does not
                ' exist.
                If File.Exists(destfilename) Then
                    File.Delete(destfilename)
                End If
                If File.Exists(destfilename & ".new") Then
                    File.Copy(destfilename & ".new", destfilename)

                End If
                If File.Exists(destfilename & ".new") Then
                    File.Delete(destfilename & ".new")

                End If
            End If

        Catch ex As Exception
            ' Exceptions from file access or from reading are reported here. Files already deleted
            ' or written before the exception stay as they are.
            ermsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Copies one setting value exactly as MigrateFileSetting does; nothing is inserted.
    ''' </summary>
    Public Function InsertSection(ByVal sourcefilename As String, ByVal destfilename As String, ByVal sourcesettingname As String, ByVal destsettingname As String, forceHTTPS As Boolean, ByRef ermsg As String)

        ' Follows MigrateFileSetting step for step, so a change to one must be copied into the
        ' other to keep them behaving the same.
        Try


            If sourcefilename = "" And destfilename = "" And sourcesettingname = "" And destsettingname = "" Then

                sourcefilename = "C:\Users\sample.user\Desktop\Caliber Web Config Files\originalOLDStyle.config"
                destfilename = "C:\Users\sample.user\Desktop\Caliber Web Config Files\caliberportal.config"
                sourcesettingname = "APIServiceUrl"
                destsettingname = "APIServiceUrl"

            End If
            If File.Exists(sourcefilename) And File.Exists(destfilename) Then

            Else
                ermsg = "one or both files are missing"
                Return False
            End If
            Dim stumpstring = ""

            Dim sfile As New StreamReader(sourcefilename)
            Do While sfile.EndOfStream = False
                Dim cline As String = sfile.ReadLine
                If cline.Trim.ToLower.StartsWith("<add key") Then

                    Dim ic As New Regex(".+? key=\""(?<keyname>.+?)\"".+?value=\""(?<value>.+?)\""")
                    Dim m1 As Match = ic.Match(cline)
                    Dim settingvalue As String = ""
                    Dim setname As String = m1.Groups("keyname").Value
                    settingvalue = m1.Groups("value").Value


                    If setname.Trim.ToLower = sourcesettingname.Trim.ToLower Then
                        stumpstring = settingvalue
                    End If

                End If
                If stumpstring <> "" Then
                    Exit Do
                End If
            Loop

            sfile.Close()
            sfile.Dispose()

            sfile = Nothing
            If stumpstring.StartsWith("http:") And forceHTTPS Then
                stumpstring = stumpstring.Replace("http:", "https:")
            End If
            If stumpstring <> "" Then
                If File.Exists(destfilename & ".new") Then
                    File.Delete(destfilename & ".new")
                End If
                Dim fs As New FileStream(destfilename & ".new", FileMode.CreateNew)
                sfile = New StreamReader(destfilename)

                Dim sw As New StreamWriter(fs)

                Do While sfile.EndOfStream = False
                    Dim cline As String = ""

                    cline = sfile.ReadLine

                    If cline.Trim.ToLower.StartsWith("<add key") Then
                        ' Uses the same five-group split as MigrateFileSetting, so only the value
                        ' text between the quotes changes.
                        Dim ic As New Regex("(?<begin>.+? key=\"")(?<keyname>.+?)(?<middle>\"".+?value=\"")(?<value>.+?)(?<end>\"".+)")
                        Dim m1 As Match = ic.Match(cline)
                        Dim setname As String = m1.Groups("keyname").Value
                        Dim settingvalue As String = m1.Groups("value").Value
                        If setname.Trim.ToLower = destsettingname.Trim.ToLower Then
                            cline = m1.Groups("begin").Value & m1.Groups("keyname").Value & m1.Groups("middle").Value & stumpstring & m1.Groups("end").Value
                        End If
                    End If

                    sw.WriteLine(cline)

                Loop
                sw.Flush()
                sw.Close()
                sfile.Close()
                Try
                    sw.Dispose()
                Catch ex As Exception

                End Try
                Try
                    sfile.Dispose()
                Catch ex As Exception

                End Try
                Try
                    fs.Dispose()
                Catch ex As Exception

                End Try
                sw = Nothing
                sfile = Nothing
                fs = Nothing
            End If
            ' Same delete-then-copy swap as MigrateFileSetting; skipped entirely when no value was
            ' found.
            If stumpstring <> "" Then
                If File.Exists(destfilename) Then
                    File.Delete(destfilename)
                End If
                If File.Exists(destfilename & ".new") Then
                    File.Copy(destfilename & ".new", destfilename)

                End If
                If File.Exists(destfilename & ".new") Then
                    File.Delete(destfilename & ".new")

                End If
            End If

        Catch ex As Exception
            ermsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Adds a location block for path "app" that disables client caching, placed before the
    ''' appSettings line, and rewrites the file in place.
    ''' </summary>
    Public Function InsertSection(ByVal sourcefilename As String, ByRef ermsg As String)

        ' Unlike the copy methods, this one builds the whole new file in memory and writes it back
        ' over the same path.
        Try


            ' With an empty argument a fixed default path is used instead of failing.
            If sourcefilename = "" Then

                sourcefilename = "C:\Users\sample.user\Desktop\Desktop Junk\Caliber Web Config Files\originalOLDStyle.config"

            End If
            ' Only one file is checked, though the message still speaks of two.
            If File.Exists(sourcefilename) Then

            Else
                ermsg = "one or both files are missing"
                Return False
            End If
            ' Collects every original line plus any inserted block; it becomes the whole new file.
            Dim sb As New StringBuilder
            Dim sfile2 As New StreamReader(sourcefilename)
            ' The whole file is read first so that "location path" anywhere in it blocks
            ' insertion. This keeps a second run from adding another block.
            Dim sourcex As String = sfile2.ReadToEnd

            sfile2.Close()
            sfile2.Dispose()
            sfile2 = Nothing
            Dim sfile As New StreamReader(sourcefilename)
            ' Records whether a block was inserted, which decides whether the file is written at
            ' all.
            Dim gotem As Boolean = False
            Do While sfile.EndOfStream = False
                Dim cline As String = sfile.ReadLine
                ' A block is inserted before each line containing "<appsettings>",
                ' case-insensitively.
                If cline.Trim.ToLower.Contains("<appsettings>") And Not sourcex.Trim.ToLower.Contains("location path") Then
                    gotem = True
                    ' Eight lines are emitted before the matching line. For a file with
                    ' "<appSettings>" on its fifth line and no "location path" anywhere, the
                    ' result has the block on lines five to twelve and the original line moved to
                    ' thirteen.
                    sb.Append("  <!-- Disable IIS caching for directories containing Angular templates and scripts -->")
                    sb.AppendLine()
                    sb.Append("   <location path=" & ChrW(34) & "app" & ChrW(34) & ">")
                    sb.AppendLine()
                    sb.Append("    <system.webServer>")

                    sb.AppendLine()
                    sb.Append("      <staticContent>")

                    sb.AppendLine()
                    sb.Append("        <clientCache cacheControlMode=" & ChrW(34) & "DisableCache" & ChrW(34) & "/>")

                    sb.AppendLine()
                    sb.Append("     </staticContent>")
                    sb.AppendLine()
                    sb.Append("    </system.webServer>")
                    sb.AppendLine()
                    sb.Append("  </location>")
                    sb.AppendLine()
                End If
                ' Each original line is kept in its order after any inserted block; AppendLine
                ' ends it with Environment.NewLine, whatever ending it had before.
                sb.Append(cline)
                sb.AppendLine()
            Loop

            sfile.Close()
            sfile.Dispose()

            sfile = Nothing
            ' The file is rewritten only when a block was added; otherwise it is left as it
            ' was.
            If gotem Then
                ' This StreamWriter constructor overwrites the existing file, so the original text
                ' survives only in the built string.
                Using sw As New StreamWriter(sourcefilename)
                    sw.Write(sb.ToString)
                End Using
            End If
        Catch ex As Exception
            ermsg = ex.Message
            Return False
        End Try
        Return True
    End Function
End Class
