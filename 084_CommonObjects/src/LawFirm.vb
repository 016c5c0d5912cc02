' Represents a law firm with its ID, name and list of matter types, built from a DataRow holding
' FirmID and FirmName. LoadMatterTypes rebuilds that list from a table. It saves each matter type
' to the database as it goes and makes sure each one has a CaliberMatterID before adding it.
Imports AlmeVo

Public Class LawFirm
    Private mFirmID As Integer
    Private mName As String
    Public Property FirmID As Integer
        Get
            Return mFirmID
        End Get
        Set(value As Integer)
            mFirmID = value
        End Set
    End Property

    Public Property Name As String
        Get
            Return mName
        End Get
        Set(value As String)
            mName = value
        End Set
    End Property
    Private mMatterTypes As New List(Of FirmMatterType)

    Public Property MatterTypes As List(Of FirmMatterType)
        Get
            Return mMatterTypes
        End Get
        Set(value As List(Of FirmMatterType))
            mMatterTypes = value
        End Set
    End Property
    Public Overrides Function ToString() As String
        ' Returning the name makes the firm display as its name wherever it is converted to text.
        Return mName
    End Function

    Public Sub New()

    End Sub
    Public Sub New(dr As DataRow)
        mFirmID = xNullFunctions.iNull(dr("FirmID"), , True)
        mName = xNullFunctions.sNull(dr("FirmName"), 0, True)
    End Sub
    Public Sub LoadMatterTypes(tbl As DataTable)
        Dim eMsg As String = ""
        Dim sql As String = ""
        ' The list is cleared first. An exception on any row leaves it holding only the earlier
        ' rows, and the saves for those rows have already run.
        mMatterTypes.Clear()

        For Each dr As DataRow In tbl.Rows
            Dim mt As New FirmMatterType(dr)
            sql = "EXEC SaveiColligoMatterType " & xNullFunctions.iNull(mt.iColligoMatterID, 1, True) & ", " & xNullFunctions.sNull(mt.MatterType, 1, True) & ", " & xNullFunctions.iNull(mt.FirmID, 1, True)
            Globals.DT.Insert(sql, eMsg)
            If eMsg <> "" Then Throw New ApplicationException(eMsg)
            ' A matter type without a CaliberMatterID gets the ID of its iColligoMatterTypes row,
            ' found by firm and matter type ID. An error, or a result that is still 0, stops the
            ' whole load with an exception.
            If mt.CaliberMatterID = 0 Then
                sql = "SELECT ID FROM iColligoMatterTypes WHERE FirmID = " & xNullFunctions.iNull(mt.FirmID, 1, True) & " AND MatterTypeID = " & xNullFunctions.iNull(mt.iColligoMatterID, 1, True)
                Globals.DT.SelectScalarInteger(sql, mt.CaliberMatterID, eMsg)
                If eMsg <> "" OrElse mt.CaliberMatterID = 0 Then Throw New ApplicationException(If(eMsg <> "", eMsg, "No ID found for matter type " & mt.MatterType))
            End If

            mMatterTypes.Add(mt)
        Next
    End Sub

End Class
