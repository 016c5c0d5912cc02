Imports System.Xml.Serialization

Namespace com.mysmartstreet.www

    ''' <summary>The transactions that HOADTS.TranRq / TranRqDateRange return as XML text.</summary>
    <XmlRoot("TranRqResp")>
    Public Class TranRqResp
        <XmlElement("Transaction")>
        Public Property Transactions As New List(Of RqTransaction)
    End Class

    ''' <summary>One bank transaction of a TranRq reply; TransactionID asks GetCheckImageData for its images.</summary>
    Public Class RqTransaction
        Public Property TransactionID As String
        Public Property CheckNumber As String
        Public Property Amount As String
    End Class
End Namespace
