' Loads two deposit switches stored as rows in the Settings table when constructed, and writes
' them back by deleting the matching Dep_ rows and inserting both again.
Imports CaliberData
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports System.Data.OleDb

Public Class DepositSettings
    ''' <summary>
    ''' Both flags default to False and keep that value when their row is missing or the query
    ''' fails.
    ''' </summary>
    Private mUseDepositSlips As Boolean = False
    Private mAllowMultiple As Boolean = False

    Public Property UseDepositSlips() As Boolean
        Get
            Return mUseDepositSlips
        End Get
        Set(ByVal Value As Boolean)
            mUseDepositSlips = Value
        End Set
    End Property

    Public Property AllowMultiple() As Boolean
        Get
            Return mAllowMultiple
        End Get
        Set(ByVal Value As Boolean)
            mAllowMultiple = Value
        End Set
    End Property

    Public Sub New()
        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim sSQL As String = ""

        ' In standard LIKE syntax the underscore matches any single character, so this selects
        ' every name starting with Dep plus at least one more character; the Select Case keeps
        ' only the two exact names.
        sSQL = "SELECT * FROM Settings WHERE SettingName LIKE 'Dep_%'"
        If DT.SelectFill(sSQL, "Set", ds, eMsg) Then
            If Not ds.Tables("Set") Is Nothing Then
                For Each dr As DataRow In ds.Tables("Set").Rows
                    Select Case sNull(dr("SettingName"), 0, True)
                        Case "Dep_UseDepositSlips"
                            mUseDepositSlips = bNull(dr("SettingValue"), 0, True)
                        Case "Dep_AllowMultiple"
                            mAllowMultiple = bNull(dr("SettingValue"), 0, True)
                    End Select
                Next
            End If
        End If
    End Sub

    Public Sub Save()
        Dim eMsg As String = ""
        Dim sSQL As String = ""

        sSQL = "DELETE FROM Settings WHERE SettingName LIKE 'Dep_%'"
        ' The delete's error text is not checked; eMsg is reset before each insert.
        DT.Delete(sSQL, eMsg, 0)

        sSQL = "INSERT INTO Settings (SettingName, SettingValue) VALUES ('Dep_UseDepositSlips', " & bNull(mUseDepositSlips, 1, True) & ")"
        eMsg = ""
        DT.Insert(sSQL, eMsg)
        ' Throwing here skips the remaining insert, so after the delete a row can be missing, and
        ' the constructor then reads it as False.
        If eMsg <> "" Then Throw New ApplicationException(eMsg)

        sSQL = "INSERT INTO Settings (SettingName, SettingValue) VALUES ('Dep_AllowMultiple', " & bNull(mAllowMultiple, 1, True) & ")"
        eMsg = ""
        DT.Insert(sSQL, eMsg)
        If eMsg <> "" Then Throw New ApplicationException(eMsg)

    End Sub

End Class
