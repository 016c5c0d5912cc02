' Represents one named alternate status. Callers can read its key but not set it, and can set its
' text and deleted flag but not read them. Save sends all three, plus the current user, to
' SaveAlternateStatus and stores the returned key.
Imports AlmeVo
Imports SharedObjects

Imports System.Data.OleDb
Public Class AlternateStatus

#Region "Properties"

    Private mAlternateStatusID As Integer = 0
    ReadOnly Property AlternateStatusID As Integer
        Get
            Return mAlternateStatusID
        End Get
    End Property

    Private mAlternateStatus As String = ""
    ''' <summary>
    ''' This property is write-only; the text is read back only through toString and LoadDBParams.
    ''' </summary>
    WriteOnly Property Status As String
        Set(value As String)
            mAlternateStatus = value
        End Set
    End Property

    Private mIsDeleted As Boolean = False
    WriteOnly Property IsDeleted As Boolean
        Set(value As Boolean)
            mIsDeleted = value
        End Set
    End Property

#End Region

#Region "Methods"

    Public Sub New(ByVal stat As String)
        Me.mAlternateStatus = stat
    End Sub

    Public Sub New(ByVal dr As DataRow)
        mAlternateStatusID = iNull(dr("AlternateStatusID"))
        mAlternateStatus = sNull(dr("AlternateStatus"))
    End Sub

    ''' <summary>
    ''' The object displays as its status text wherever it is converted to a string.
    ''' </summary>
    Public Overrides Function toString() As String
        Return mAlternateStatus
    End Function

    Private Function LoadDBParams() As OleDbParameter()
        Dim pList As New ArrayList
        pList.Add(BuildParam(OleDbType.Integer, mAlternateStatusID, "@AlternateStatusID"))
        pList.Add(BuildParam(OleDbType.VarChar, mAlternateStatus, "@AlternateStatus", ParameterDirection.Input, 255))
        pList.Add(BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted"))
        pList.Add(BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"))
        ' Save reads the new key from the final array slot, so @NewID must stay last.
        pList.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        LoadDBParams = pList.ToArray(GetType(OleDbParameter))
    End Function

    Public Function Save(ByRef eMsg As String) As Boolean
        Dim pList As OleDbParameter() = LoadDBParams()
        If Not DT.ExecuteSP("[SaveAlternateStatus]", pList, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If
        ' The key is overwritten from @NewID after every successful save, including saves of a
        ' record that already had an ID.
        mAlternateStatusID = iNull(pList(pList.Length - 1).Value)

        Return True
    End Function


#End Region

End Class
