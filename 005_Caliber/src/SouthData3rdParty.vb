Imports System.Xml.Serialization

Namespace SouthData3rdParty

    ''' <summary>
    ''' A statement order file for the SouthData print service (the FlexBill layout): the sending
    ''' software, then per client its groups of statement records. XmlSerializer writes it; an
    ''' optional value is written only when its ...Specified flag is set.
    ''' </summary>
    <XmlRoot("Order")>
    Public Class Order
        Public Property Software As OrderSoftware
        <XmlElement("Client")>
        Public Property Client As OrderClient()
        <XmlAttribute()>
        Public Property FileVersion As String
    End Class

    Public Class OrderSoftware
        Public Property Name As String
        Public Property Version As String
    End Class

    Public Class OrderClient
        Public Property ClientNumber As String
        <XmlElement("Group")>
        Public Property Group As GroupType()
    End Class

    ''' <summary>One association's statements, printed as one product.</summary>
    Public Class GroupType
        Public Property AssnID As String
        Public Property Product As ProdType
        Public Property Website As String
        <XmlArrayItem("Rec")>
        Public Property Records As RecordsTypeRec()
    End Class

    Public Enum ProductTypeT
        Statement
        Coupon
    End Enum

    Public Class ProdType
        Public Property ProductType As ProductTypeT
        <XmlIgnore()>
        Public Property ProductTypeSpecified As Boolean
        Public Property SDI As String
    End Class

    ''' <summary>One recipient: its number in the group, its statement and its account and address.</summary>
    Public Class RecordsTypeRec
        Public Property Item As String
        Public Property Item1 As statementType
        Public Property Data As dataType
    End Class

    Public Class statementType
        Public Property BeginBalance As Decimal
        <XmlIgnore()>
        Public Property BeginBalanceSpecified As Boolean
        <XmlElement(DataType:="date")>
        Public Property [Date] As Date
        <XmlIgnore()>
        Public Property DateSpecified As Boolean
        Public Property EndBalance As Decimal
        <XmlIgnore()>
        Public Property EndBalanceSpecified As Boolean
        Public Property LastPmtAmt As Decimal
        <XmlIgnore()>
        Public Property LastPmtAmtSpecified As Boolean
        <XmlElement(DataType:="date")>
        Public Property LastPmtDate As Date
        <XmlIgnore()>
        Public Property LastPmtDateSpecified As Boolean
        Public Property TotalCredits As Decimal
        <XmlIgnore()>
        Public Property TotalCreditsSpecified As Boolean
        Public Property TotalPaymentAmt As Decimal
        <XmlIgnore()>
        Public Property TotalPaymentAmtSpecified As Boolean
        <XmlArrayItem("DetailLine")>
        Public Property StmtDetails As StmtDetailsTypeDetailLine()
    End Class

    ''' <summary>The element each value of a detail line is written as.</summary>
    <XmlType(IncludeInSchema:=False)>
    Public Enum ItemsChoiceType1
        Amount
        [Date]
        Description
        Price
        Quantity
        Reference
    End Enum

    ''' <summary>
    ''' One statement line: Items holds its values and ItemsElementName, entry for entry, the
    ''' element each is written as.
    ''' </summary>
    Public Class StmtDetailsTypeDetailLine
        <XmlElement("Amount", GetType(Decimal)),
         XmlElement("Date", GetType(Date), DataType:="date"),
         XmlElement("Description", GetType(String)),
         XmlElement("Price", GetType(Decimal)),
         XmlElement("Quantity", GetType(Integer)),
         XmlElement("Reference", GetType(String)),
         XmlChoiceIdentifier("ItemsElementName")>
        Public Property Items As Object()
        <XmlElement("ItemsElementName"), XmlIgnore()>
        Public Property ItemsElementName As ItemsChoiceType1()
        <XmlAttribute()>
        Public Property Sequence As String
    End Class

    Public Class AddressType
        Public Property Name1 As String
        Public Property Name2 As String
        Public Property Name3 As String
        Public Property Street1 As String
        Public Property City As String
        Public Property State As String
        Public Property Zip As String
        Public Property Country As String
    End Class

    ''' <summary>The recipient's account, address and payment schedule.</summary>
    Public Class dataType
        Public Property Account As String
        Public Property Address As AddressType
        Public Property FirstPmtNum As String
        Public Property Interval As String
        Public Property NumPays As String
    End Class

End Namespace
