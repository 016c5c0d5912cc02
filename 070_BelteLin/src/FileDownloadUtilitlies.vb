' Pulls payment transactions for a date range from a remote web service and saves the XML reply to
' filePath. When both dates format the same, the single-date call is used; otherwise the range
' call is used. A reply starting with "error", or any exception, is returned as False with its
' text in erMsg.
Imports AlmeVo

Public Class FileDownloadUtilitlies


Public Function GetSmartStreetPaymentFile(ByVal cnString As String, ByVal wsURL As String, ByVal cnType As Enums.ConnectionTypes, ByVal filePath As String, ByVal username As String, ByVal pword As String, ByVal fromdate As Date, ByVal todate As Date, ByRef erMsg As String) As Boolean

    Try

        Dim ps As New com.mysmartstreet.www.HOADTS
        ' Month and day go through Ensure2Digits and are joined year-month-day with hyphens, and
        ' the two strings are compared to pick the call.
        Dim frdate As String = fromdate.Year & "-" & xNullFunctions.Ensure2Digits(fromdate.Month) & "-" & xNullFunctions.Ensure2Digits(fromdate.Day)
        Dim toDtte As String = todate.Year & "-" & xNullFunctions.Ensure2Digits(todate.Month) & "-" & xNullFunctions.Ensure2Digits(todate.Day)
        Dim temp As String = ""

        If frdate = toDtte Then
            temp = ps.TranRq(username, pword, frdate)
        Else
            temp = ps.TranRqDateRange(username, pword, frdate, toDtte)
        End If

        ' The check ignores case and surrounding spaces; a reply that passes but is not valid XML
        ' makes LoadXml throw, which the Catch turns into False.
        If temp.Trim.ToLower.StartsWith("error") Then
            erMsg = temp
            Return False
        End If
        Dim FileOutput As New Xml.XmlDocument

        FileOutput.LoadXml(temp)
        ' Any existing file at filePath is overwritten.
        FileOutput.Save(filePath)


    Catch ex As Exception
        erMsg = ex.Message
        Return False
    End Try

    Return True

End Function

End Class
