Imports AlmeVo
Namespace CaliberData

    ''' <summary>
    ''' The violation categories of the knowledge base (LoadMasterKBCategories 0), by KBCatID, for
    ''' the violation report's lists; the counterpart of InspectorData and ItemsData.
    ''' </summary>
    Public Class CategoryData
        Implements ICategoryData
        Private Data As New CaliberData.Data

        Public Function GetCategories() As IDictionary(Of Integer, String) Implements ICategoryData.GetCategories
            Dim ds As New DataSet
            Dim erMsg As String = ""
            Dim categories As New Dictionary(Of Integer, String)
            Data.SelectFill("EXEC LoadMasterKBCategories 0", "Categories", ds, erMsg)
            If ds.Tables.Contains("Categories") Then
                For Each dr As DataRow In ds.Tables("Categories").Rows
                    categories(xNullFunctions.iNull(dr("KBCatID"), 0, True)) = xNullFunctions.sNull(dr("CategoryName"), 0, True)
                Next
            End If
            Return categories
        End Function
    End Class

End Namespace
