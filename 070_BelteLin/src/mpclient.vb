''' <summary>
''' Holds one client record's fields as plain mutable properties, with no behaviour of its own.
''' Properties declared without a type hold Object values, while configs holds a Configs instance.
''' </summary>
Public Class MPClient
    Public Property accountCode As String
    Public Property address1
    Public Property address2
    Public Property adminId As Integer
    Public Property businessCategory
    Public Property businessDescription
    Public Property city
    Public Property configs As Configs
    Public Property countryCode As String
    Public Property customerId
    Public Property id As Integer
    Public Property masterVendorRecordId
    Public Property name As String
    Public Property phone
    Public Property state
    Public Property zip
End Class
