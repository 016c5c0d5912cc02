Partial Module Functions

    ''' <summary>
    ''' Prints mailing labels for the AddLabelInfo items in labels through Word's label merge: they
    ''' are written as a "|"-separated data file (the field header, then one line per label) in the
    ''' user's settings folder, which is then merged. With no label setting the default layout is
    ''' used. A label with no filled field is left out. On failure erMsg holds the reason.
    ''' </summary>
    Public Function PrintAddressLabels(labels As ArrayList, lblSet As LabelSetting, ByRef erMsg As String) As Boolean
        Try
            If lblSet Is Nothing Then lblSet = New LabelSetting()
            Dim filePath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "tempLabels.txt"
            Using sw As New IO.StreamWriter(filePath, False)
                sw.WriteLine(lblSet.GetFormatHeader())
                For Each label As AddLabelInfo In labels
                    Dim line As String = label.GetTextLine(lblSet)
                    If line IsNot Nothing AndAlso line.Replace("|", "").Trim.Length > 0 Then sw.WriteLine(line)
                Next
            End Using
            Return CaliberPrinting.WordFunctions.PrintLabels(filePath, lblSet, erMsg)
        Catch ex As Exception
            erMsg = "Labels failed to print" & vbCrLf & ex.Message
            Return False
        End Try
    End Function

End Module
