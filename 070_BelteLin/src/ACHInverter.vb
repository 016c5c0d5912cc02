' Writes a reversed copy of a fixed-width ACH file next to the original. Each line is read in
' order and rewritten, and then written to the new file. Batch header lines get their PPD entry
' class changed to CCD and some description text swapped. Entry lines have their leading
' three-character transaction code switched between debit and credit. Both public functions follow
' the same path and log their timing; InvertfileNormal differs only by leaving the word "Transfer"
' unchanged and by having no file-header step.
Imports System.IO

Public Class ACHInverter

    ''' <summary>
    ''' Returns True once every input line has been written. Any failure while opening, reading or
    ''' writing returns False, with the exception text in ermsg instead of throwing.
    ''' </summary>
    Public Function InvertfileCD(ByVal filename As String, ByRef ermsg As String) As Boolean
        ' ermsg is logged with whatever value the caller passed in, before this call sets it.
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "ACH.Generate ACH File", New Object() {filename, ermsg}, False)
        Dim timer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            Dim newFile As FileStream = Nothing
            Dim sw As StreamWriter = Nothing
            Dim aFile As FileStream = Nothing
            Dim sr As StreamReader = Nothing
            Try

                Dim FI As FileInfo = New FileInfo(filename)
                Dim newpath As String = ""
                ' The output name is the input file name with "REVERSED_" in front, in the same
                ' folder, so C:\x\batch.txt gives C:\x\REVERSED_batch.txt.
                newpath = FI.DirectoryName & "\REVERSED_" & Path.GetFileNameWithoutExtension(FI.Name) & FI.Extension
                ' FileMode.Create overwrites an earlier reversed file. The output is created
                ' before the input is opened, so a missing input still leaves an empty output file
                ' behind.
                newFile = New FileStream(newpath, FileMode.Create)
                sw = New StreamWriter(newFile)
                aFile = New FileStream(filename, FileMode.Open)
                sr = New StreamReader(aFile)
                Dim TransCode As String = "A"
                Dim ACHline As String = ""


                While sr.EndOfStream = False
                    ACHline = sr.ReadLine

                    ' Each replacement keeps the same number of characters, so the fixed column
                    ' positions stay the same. "HOA Dues" and "Transfer" are 8 characters, and
                    ' "Auto Debit" becomes "Payment   ", padded to 10.
                    If ACHline.StartsWith("52") Then
                        If ACHline.Contains("PPD") Then
                            ACHline = ACHline.Replace("PPD", "CCD")
                        End If
                        If ACHline.Contains("HOA Dues") Then
                            ACHline = ACHline.Replace("HOA Dues", "Payment ")
                        End If
                        If ACHline.Contains("Auto Debit") Then
                            ACHline = ACHline.Replace("Auto Debit", "Payment   ")
                        End If
                        If ACHline.Contains("Transfer") Then
                            ACHline = ACHline.Replace("Transfer", "Reversal")
                        End If
                    End If

                    ' Only the first three characters are replaced, so a 94-character line
                    ' starting "627" becomes "622" plus its last 91 characters. Lines starting
                    ' "632" match none of these branches and are copied as they are.
                    If ACHline.StartsWith("627") Then
                        ACHline = "622" & Strings.Right(ACHline, ACHline.Length - 3)
                    ElseIf ACHline.StartsWith("637") Then
                        ACHline = "632" & Strings.Right(ACHline, ACHline.Length - 3)
                    ElseIf ACHline.StartsWith("622") Then
                        ACHline = "627" & Strings.Right(ACHline, ACHline.Length - 3)
                    End If

                    If ACHline.StartsWith("101") Then
                        ACHline = ACHline.Replace("A", TransCode)
                    End If
                    sw.WriteLine(ACHline)
                End While

                sr.Close()
                aFile.Close()
                sr.Dispose()
                aFile.Dispose()
                ' Setting these to Nothing means the Finally block gets Nothing for streams that
                ' were already closed here.
                sr = Nothing
                aFile = Nothing

                newFile.Flush()
                sw.Close()
                newFile.Close()

                sw.Dispose()
                newFile.Dispose()
                sw = Nothing
                newFile = Nothing

            Catch ex As Exception
                ermsg = ex.Message
                Return False
            Finally
                DisposeQuietly(sr)
                DisposeQuietly(aFile)
                DisposeQuietly(sw)
                DisposeQuietly(newFile)
            End Try
            ' This is reached only when the inner Try finishes without an exception.
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            ' The elapsed time is logged on every exit path, whether the result is True or False
            ' or an exception is thrown.
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, timer.ElapsedMilliseconds, "ACH.Generate ACH File")
        End Try


    End Function


    ''' <summary>
    ''' Does the same rewrite as InvertfileCD and writes to the same REVERSED_ path. The difference
    ''' is that "Transfer" in batch header lines is left as it is.
    ''' </summary>
    Public Function InvertfileNormal(ByVal filename As String, ByRef ermsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "ACH.Generate ACH File", New Object() {filename, ermsg}, False)
        Dim timer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew

        Try
            Dim newFile As FileStream = Nothing
            Dim sw As StreamWriter = Nothing
            Dim aFile As FileStream = Nothing
            Dim sr As StreamReader = Nothing
            Try

                Dim FI As FileInfo = New FileInfo(filename)
                Dim newpath As String = ""
                newpath = FI.DirectoryName & "\REVERSED_" & Path.GetFileNameWithoutExtension(FI.Name) & FI.Extension
                newFile = New FileStream(newpath, FileMode.Create)
                sw = New StreamWriter(newFile)
                aFile = New FileStream(filename, FileMode.Open)
                sr = New StreamReader(aFile)
                Dim ACHline As String = ""

                While sr.EndOfStream = False
                    ACHline = sr.ReadLine
                    ' Replacements keep the same length, for example "Auto Debit" and "Payment   "
                    ' are both 10 characters, so fields after them do not shift.
                    If ACHline.StartsWith("52") Then
                        If ACHline.Contains("PPD") Then
                            ACHline = ACHline.Replace("PPD", "CCD")
                        End If
                        If ACHline.Contains("HOA Dues") Then
                            ACHline = ACHline.Replace("HOA Dues", "Payment ")
                        End If
                        If ACHline.Contains("Auto Debit") Then
                            ACHline = ACHline.Replace("Auto Debit", "Payment   ")
                        End If
                    End If
                    ' Only the leading code is swapped, with 627 becoming 622 and the reverse, and
                    ' 637 becoming 632. Any other line is written out unchanged.
                    If ACHline.StartsWith("627") Then
                        ACHline = "622" & Strings.Right(ACHline, ACHline.Length - 3)
                    ElseIf ACHline.StartsWith("637") Then
                        ACHline = "632" & Strings.Right(ACHline, ACHline.Length - 3)
                    ElseIf ACHline.StartsWith("622") Then
                        ACHline = "627" & Strings.Right(ACHline, ACHline.Length - 3)
                    End If
                    sw.WriteLine(ACHline)
                End While

                sr.Close()
                aFile.Close()
                sr.Dispose()
                aFile.Dispose()
                sr = Nothing
                aFile = Nothing

                newFile.Flush()
                sw.Close()
                newFile.Close()

                sw.Dispose()
                newFile.Dispose()
                sw = Nothing
                newFile = Nothing

            Catch ex As Exception
                ' Failures are returned as False with the message instead of being logged as a
                ' fault.
                ermsg = ex.Message
                Return False
            Finally
                DisposeQuietly(sr)
                DisposeQuietly(aFile)
                DisposeQuietly(sw)
                DisposeQuietly(newFile)
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            ' This uses the same log label as InvertfileCD, so the two functions are told apart
            ' only by the method info.
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, timer.ElapsedMilliseconds, "ACH.Generate ACH File")
        End Try

    End Function

End Class
