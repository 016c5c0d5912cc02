Imports System.Data
Imports Xunit

Public Class FunctionsTests

    ' The vendor data goes out as XML with a declaration and an inline schema, so column types survive.
    <Fact>
    Public Sub DatasetXML_KeepsDeclarationSchemaAndRows()
        Dim ds As New DataSet("Vendors")
        Dim t = ds.Tables.Add("Vendor")
        t.Columns.Add("VendorID", GetType(Integer))
        t.Rows.Add(42)

        ' The module is Friend: it is reached through the part's assembly.
        Dim fns = GetType(AP___Vendor_Management.frmVendorNotes).Assembly.GetType("AP___Vendor_Management.Functions")
        Dim doc = CType(fns.GetMethod("DatasetXML").Invoke(Nothing, New Object() {ds}), System.Xml.XmlDocument)

        Assert.IsType(Of System.Xml.XmlDeclaration)(doc.FirstChild)
        Dim back As New DataSet()
        back.ReadXml(New System.Xml.XmlNodeReader(doc.DocumentElement), XmlReadMode.ReadSchema)
        Assert.Equal(GetType(Integer), back.Tables("Vendor").Columns("VendorID").DataType)
        Assert.Equal(42, back.Tables("Vendor").Rows(0)("VendorID"))
    End Sub

End Class
