' Builds a display string and an XML document from database data. The hierarchy routine queries
' the Groups table through the shared DT data object and calls itself up the parent chain. The XML
' routine serializes a DataSet, including its schema, into an XmlDocument with a declaration.
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports AlmeVo.xNullFunctions

Module Functions

    Public Function GetHierarchyStringFromGroupID(GroupID As Integer) As String
        Dim GroupHierDS As New DataSet
        Dim TempErrMsg As String = ""
        Dim SQL As String = ""

        SQL = "SELECT GroupName, ParentID, ParentType FROM Groups WHERE GroupID = " & GroupID
        DT.SelectFill(SQL, "G", GroupHierDS, TempErrMsg)
        ' A non-empty error message from SelectFill is raised as an exception, so the caller never
        ' gets a partial hierarchy string.
        If TempErrMsg <> "" Then
            Throw New Exception(TempErrMsg)
        End If

        ' Both branches return, so only the first row counts; an unknown GroupID returns an empty
        ' string.
        For Each TR As DataRow In GroupHierDS.Tables("G").Rows
            ' A ParentType of 2 means the parent is a group to prefix; with 1 it is the client.
            If iNull(TR("ParentType")) = 2 Then
                ' Example: group "East" with ParentType 2 and a parent "Sales" with ParentType 1
                ' gives "Sales - East". The recursion stops at the first group whose ParentType is
                ' not 2.
                Return GetHierarchyStringFromGroupID(iNull(TR("ParentID"))) & " - " & sNull(TR("GroupName"))
            Else
                Return sNull(TR("GroupName"))
            End If
        Next
        Return ""
    End Function

    Public Function DatasetXML(ds As DataSet) As XmlDocument
        Dim xmlDoc As New XmlDocument
        Dim xmlStr As String
        Dim xmlw As New StringWriter
        Dim xmlwt As New XmlTextWriter(xmlw)
        Dim xmlDec As XmlDeclaration

        ' The namespace is set on the caller's own DataSet, so the change persists after the call.
        ds.Namespace = "www.vendorsoft.example/caliber"
        ds.WriteXml(xmlwt, XmlWriteMode.WriteSchema)
        xmlStr = xmlw.ToString
        xmlDoc.LoadXml(xmlStr)

        ' The string from the writer has no declaration, so one stating utf-8 is added in front of
        ' the root element.
        xmlDec = xmlDoc.CreateXmlDeclaration("1.0", "utf-8", "")
        xmlDoc.InsertBefore(xmlDec, xmlDoc.DocumentElement)

        Return xmlDoc
    End Function
End Module
