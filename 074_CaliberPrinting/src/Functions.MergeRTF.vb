Partial Public Module Functions
    ''' <summary>
    ''' Merges the RTF files of the documents going by mail (all of them with bMergeAll) into one
    ''' file under the user's temp folder, a page break between documents, and returns its path
    ''' ("" when none qualify). bAsWord names the file .doc, for Word, instead of .rtf.
    ''' </summary>
    Public Function MergeRTFDocuments(ByRef documents As List(Of PrintDocument), ByVal bMergeAll As Boolean, ByVal bAsWord As Boolean, ByRef cppe As PrintEngine) As String
        Dim bodies As New List(Of String)
        Dim iCount As Integer = 0
        Try
            For Each pdoc In documents
                If pdoc.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.Mail Or pdoc.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.Both Or bMergeAll Then
                    bodies.Add(IO.File.ReadAllText(pdoc.FilePathRTF))
                    iCount += 1
                    cppe.UpdateDocumentMerge((iCount * 100) / documents.Count, "Merging document " & iCount & " of " & documents.Count)
                End If
            Next
            If bodies.Count = 0 Then Return ""
            Dim sDir As String = Globals.gUserSettingsPath & "\temp\"
            IO.Directory.CreateDirectory(sDir)
            Dim sPath As String = sDir & Guid.NewGuid.ToString & IIf(bAsWord, ".doc", ".rtf")
            IO.File.WriteAllText(sPath, JoinRtf(bodies))
            Return sPath
        Catch ex As Exception
            LogItem(ex.Message, ex.StackTrace)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' One RTF document from several: the first keeps its header; each later one's content,
    ''' as a group, follows a page break.
    ''' </summary>
    Friend Function JoinRtf(docs As List(Of String)) As String
        Dim sb As New System.Text.StringBuilder(RtfInner(docs(0), False))
        For i As Integer = 1 To docs.Count - 1
            sb.Append("\page ").Append("{").Append(RtfInner(docs(i), True)).Append("}")
        Next
        Return "{" & sb.ToString() & "}"
    End Function

    ''' <summary>The text inside the outer braces; without its \rtf1 word when bDropHeader.</summary>
    Private Function RtfInner(rtf As String, bDropHeader As Boolean) As String
        Dim s As String = rtf.Trim()
        If s.StartsWith("{") AndAlso s.EndsWith("}") Then s = s.Substring(1, s.Length - 2)
        If bDropHeader AndAlso s.StartsWith("\rtf1") Then s = s.Substring(5)
        Return s
    End Function
End Module
