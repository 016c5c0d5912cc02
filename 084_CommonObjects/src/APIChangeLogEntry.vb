' Holds one change-log record loaded from a DataRow: the table, field and referenced row that
' changed, the old and new text, the user and the time. The parameterless constructor leaves every
' property at its type default.
Imports System.Data.OleDb
Imports AlmeVo

Public Class APIChangeLogEntry

#Region "Properties"

    Public Property NewProperty As Integer
    Public Property RefID As Integer
    Public Property Tablename As String
    Public Property Fieldname As String
    Public Property OldValue As String
    Public Property NewValue As String
    Public Property Username As String
    Public Property ChangeDate As Date

#End Region

    Public Sub New()

    End Sub

#Region "Methods"
    Public Sub New(ByVal dr As DataRow)
        ' The row's ID column fills NewProperty; the class has no property named ID.
        NewProperty = iNull(dr("ID"))
        RefID = iNull(dr("RefID"))
        Tablename = sNull(dr("Tablename"))
        Fieldname = sNull(dr("Fieldname"))
        OldValue = sNull(dr("OldValue"))
        NewValue = sNull(dr("NewValue"))
        Username = sNull(dr("Username"))
        ChangeDate = dNull(dr("ChangeDate"))
    End Sub

#End Region
End Class
