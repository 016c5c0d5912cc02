' Reads file details through the Windows Shell and parses dotted version text into Version
' objects. GetFileVersionNumber and GetFileDate both take a folder from the path, list the items
' in that folder, and find the item whose displayed name matches the file name. They then read one
' detail column, whose index comes from the shared gExtProps, so gExtProps must be set before
' either function is called. GetVersionPart parses version text held in a string instead of
' reading it from a file.
Option Explicit On


Imports System.Reflection
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Xml.Serialization

Module Functions
    Public gAppPath As String = ""
    ''' <summary>
    ''' Gives the Shell detail column numbers for the file version and the modified date. If it is
    ''' Nothing, both lookups fail inside their Try blocks and return their fallback values.
    ''' </summary>
    Public gExtProps As ExtendedProperties
    ''' <summary>
    ''' Returns Nothing for an empty path, for no matching item, for a blank version, or when any
    ''' step throws.
    ''' </summary>
    Public Function GetFileVersionNumber(ByVal FilePath As String) As Version
        Dim objShell As Object, objFolder As Object, objFolderItem As Object
        Dim strFolder As String, strFile As String
        Dim strSearch As String
        Dim curItem As String
        Try
            If FilePath <> "" Then
                objShell = CreateObject("Shell.Application")
                ' The path is split at its last backslash. A path with no backslash makes
                ' Substring(0, -1) throw, and the Catch returns Nothing.
                strFolder = FilePath.Substring(0, FilePath.LastIndexOf("\"))
                strFile = FilePath.Substring(FilePath.LastIndexOf("\") + 1).ToLower
                objFolder = objShell.Namespace(strFolder.ToString)
                curItem = ""
                For Each objFolderItem In objFolder.Items

                    strSearch = ""
                    ' Column 2 holds the type description. The Shell may show names without their
                    ' extensions, so the description is turned back into an extension to rebuild
                    ' the full name for comparison.
                    Select Case objFolder.GetDetailsOf(objFolderItem, 2).ToString.ToLower
                        Case Is = "application"
                            strSearch = ".exe"
                        Case Is = "application extension"
                            strSearch = ".dll"
                        Case Is = "microsoft office excel template"
                            strSearch = ".xlt"
                        Case Is = "text document"
                            strSearch = ".txt"
                    End Select
                    ' The file matches if either the bare displayed name or the name plus the
                    ' rebuilt extension equals the lower-cased file name. For example, a displayed
                    ' "setup" of type "application" matches "Setup.exe".
                    If objFolder.GetDetailsOf(objFolderItem, 0).ToString.ToLower = strFile Or objFolder.GetDetailsOf(objFolderItem, 0).ToString.ToLower & strSearch = strFile Then
                        ' A matching item with a blank version does not stop the loop, so later
                        ' items are still checked.
                        curItem = CStr(objFolder.GetDetailsOf(objFolderItem, gExtProps.FileVersion))
                        If curItem <> "" Then
                            Dim curVerParts() As String = curItem.Split(CChar("."))
                            Dim curVer As New Version(1, 0, 0, 0)
                            Select Case curVerParts.Length
                                Case 4
                                    curVer = New Version(CInt(curVerParts(0)), CInt(curVerParts(1)), CInt(curVerParts(2)), CInt(curVerParts(3)))
                                Case 3
                                    curVer = New Version(CInt(curVerParts(0)), CInt(curVerParts(1)), CInt(curVerParts(2)))
                                Case 2
                                    curVer = New Version(CInt(curVerParts(0)), CInt(curVerParts(1)))
                                Case 1
                                    ' A single part such as "7" becomes Version(7, 0).
                                    curVer = New Version(CInt(curVerParts(0)), 0)
                            End Select
                            Return curVer
                        End If
                    End If
                Next
            End If
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Falls back to 1 January 2000 for an empty path, for no match, for text that is not a date,
    ''' or for an exception. It returns at the first matching name, even when that item's date
    ''' cannot be parsed.
    ''' </summary>
    Public Function GetFileDate(ByVal FilePath As String) As Date
        Dim objShell As Object, objFolder As Object, objFolderItem As Object
        Dim strFolder As String, strFile As String
        Dim strSearch As String
        Dim curItem As String
        Try
            If FilePath <> "" Then
                objShell = CreateObject("Shell.Application")
                strFolder = FilePath.Substring(0, FilePath.LastIndexOf("\"))
                strFile = FilePath.Substring(FilePath.LastIndexOf("\") + 1).ToLower
                objFolder = objShell.Namespace(strFolder.ToString)
                curItem = ""
                For Each objFolderItem In objFolder.Items
                    strSearch = ""
                    Select Case objFolder.GetDetailsOf(objFolderItem, 2).ToString.ToLower
                        Case Is = "application"
                            strSearch = ".exe"
                        Case Is = "application extension"
                            strSearch = ".dll"
                        Case Is = "microsoft office excel template"
                            strSearch = ".xlt"
                        Case Is = "text document"
                            strSearch = ".txt"
                    End Select
                    If objFolder.GetDetailsOf(objFolderItem, 0).ToString.ToLower = strFile Or objFolder.GetDetailsOf(objFolderItem, 0).ToString.ToLower & strSearch = strFile Then
                        curItem = CStr(objFolder.GetDetailsOf(objFolderItem, gExtProps.ModifiedDate))
                        If IsDate(curItem) Then
                            Return CDate(curItem)
                        Else
                            Return New Date(2000, 1, 1)
                        End If
                    End If
                Next
            End If
            Return New Date(2000, 1, 1)
        Catch ex As Exception
            Return New Date(2000, 1, 1)
        End Try
    End Function
    ''' <summary>
    ''' No Try block surrounds this code, so a part that is not a number throws to the caller.
    ''' </summary>
    Public Function GetVersionPart(ByVal curFileVersion As String) As Version
        Dim curVer As Version
        ' Only the text before the first "|" is used. For example, "2.5|abc" gives Version(2, 5).
        ' Split always returns at least one element, so an empty first part is what leads to
        ' Nothing.
        Dim curFileVerParts() As String = curFileVersion.Split(CChar("|"))
        If curFileVerParts.Length > 0 Then
            If curFileVerParts(0) <> "" Then
                Dim curVerParts() As String = curFileVerParts(0).Split(CChar("."))
                Dim checkVer As New Version(1, 0, 0, 0)
                ' The part counts are handled the same way as in GetFileVersionNumber. "3.1.4"
                ' becomes Version(3, 1, 4), and five or more parts leave 1.0.0.0.
                Select Case curVerParts.Length
                    Case 4
                        checkVer = New Version(CInt(curVerParts(0)), CInt(curVerParts(1)), CInt(curVerParts(2)), CInt(curVerParts(3)))
                    Case 3
                        checkVer = New Version(CInt(curVerParts(0)), CInt(curVerParts(1)), CInt(curVerParts(2)))
                    Case 2
                        checkVer = New Version(CInt(curVerParts(0)), CInt(curVerParts(1)))
                    Case 1
                        checkVer = New Version(CInt(curVerParts(0)), 0)
                End Select
                curVer = checkVer
            Else
                curVer = Nothing
            End If
        Else
            curVer = Nothing
        End If
        Return curVer
    End Function

End Module
