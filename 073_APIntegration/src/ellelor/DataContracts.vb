Namespace ellelor

    ' The request and response types of the filing service that the service reference's
    ' IntegrationService and IntegrationServiceClient name; the members are those the callers set and read.

    <System.Runtime.Serialization.DataContractAttribute()>
    Public Class AccountRequest
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property Addr1 As String
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property Addr2 As String
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property City As String
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property CompanyName As String
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property Email As String
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property Ext As String
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property FName As String
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property LName As String
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property Password As String
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property Phone As String
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property State As String
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property Zip As String
    End Class

    ''' <summary>How BatchData is laid out: the XML or the CSV form of the batch.</summary>
    <System.Runtime.Serialization.DataContractAttribute()>
    Public Enum BatchDataFormat
        <System.Runtime.Serialization.EnumMemberAttribute()> GWXml = 0
        <System.Runtime.Serialization.EnumMemberAttribute()> GWCsv = 1
    End Enum

    <System.Runtime.Serialization.DataContractAttribute()>
    Public Class Batch
        ''' <summary>The batch file as Base64 text; a zip archive when Compressed is set.</summary>
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property BatchData As String
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property BatchFormat As BatchDataFormat
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property Compressed As Boolean
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property Email As String
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property FormType As Integer
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property PATS As Boolean
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property Password As String
    End Class

    <System.Runtime.Serialization.DataContractAttribute()>
    Public Class BatchResponse
        ''' <summary>1 when the batch was accepted; a negative code tells why not.</summary>
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property ErrorCode As Integer
        <System.Runtime.Serialization.DataMemberAttribute()> Public Property RedirectUrl As String
    End Class

    <System.Runtime.Serialization.DataContractAttribute()>
    Public Class DashboardUrlRequest
    End Class

End Namespace
