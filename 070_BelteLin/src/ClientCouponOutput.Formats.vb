' Maps several coupon formats onto the builders of related formats, so none of these four methods
' writes a record of its own. The three SouthData variants call the SouthData QR-code builder with
' a newly created empty QR request list, and the BAM08005 builder passes all of its arguments
' unchanged to the BAM080051 builder. Each method returns the target builder's Boolean result as
' it is, and erMsg is filled through ByRef by that builder. A change to a target builder therefore
' changes every format that forwards to it.
Partial Public Class ClientCouponOutput

    ''' <summary>
    ''' The SouthData CSV, PAN and PAN alternate formats write the SouthData coupon record with no
    ''' QR links: the QR column stays empty.
    ''' </summary>
    Private Function BuildFileSouthDataStyleCSV(arCBR As ArrayList, bdoubleNames As Boolean, spath As String, sFileName As String, ByRef erMsg As String, couponTotals As Dictionary(Of Integer, Integer), indexedBillingRecords As Dictionary(Of Integer, List(Of DataRow))) As Boolean
        ' A new list is made on each call, so no QR request from an earlier file carries over. The
        ' path, file name, coupon totals and indexed billing records reach the target builder
        ' untouched.
        Return BuildFileSouthDataStyleQrCode(arCBR, bdoubleNames, spath, sFileName, erMsg, couponTotals, indexedBillingRecords, New List(Of Common_Objects.QRRequest))
    End Function

    Private Function BuildFileSouthDataStylePAN(arCBR As ArrayList, bdoubleNames As Boolean, spath As String, sFileName As String, ByRef erMsg As String, couponTotals As Dictionary(Of Integer, Integer), indexedBillingRecords As Dictionary(Of Integer, List(Of DataRow))) As Boolean
        ' This is the same call as the CSV format, so PAN output matches the CSV output for equal
        ' arguments.
        Return BuildFileSouthDataStyleQrCode(arCBR, bdoubleNames, spath, sFileName, erMsg, couponTotals, indexedBillingRecords, New List(Of Common_Objects.QRRequest))
    End Function

    Private Function BuildFileSouthDataStylePANAlternate(arCBR As ArrayList, bdoubleNames As Boolean, spath As String, sFileName As String, ByRef erMsg As String, couponTotals As Dictionary(Of Integer, Integer), indexedBillingRecords As Dictionary(Of Integer, List(Of DataRow))) As Boolean
        ' Like the PAN call, this matches the CSV forward exactly. If one of these three calls
        ' changes, the other two must change with it to keep the formats in step.
        Return BuildFileSouthDataStyleQrCode(arCBR, bdoubleNames, spath, sFileName, erMsg, couponTotals, indexedBillingRecords, New List(Of Common_Objects.QRRequest))
    End Function

    ''' <summary>
    ''' The base BAM08005 coupon file has the record of its coupon variant BAM080051.
    ''' </summary>
    Private Function BuildFileBankACountBAM08005(arCBR As ArrayList, bdoubleNames As Boolean, sFileName As String, ByRef erMsg As String, qrUrls As List(Of Common_Objects.QRRequest), couponTotals As Dictionary(Of Integer, Integer), indexedBillingRecords As Dictionary(Of Integer, List(Of DataRow))) As Boolean
        ' The caller's qrUrls list is passed on as it is, not replaced, so any QR requests it
        ' holds reach the BAM080051 builder.
        Return BuildFileBankACountBAM080051(arCBR, bdoubleNames, sFileName, erMsg, qrUrls, couponTotals, indexedBillingRecords)
    End Function

End Class
