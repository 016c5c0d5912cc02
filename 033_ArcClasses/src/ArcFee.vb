Imports System.Data.OleDb
Imports AlmeVo.xNullFunctions

''' <summary>
''' One fee assessed on an architectural request (a row of LoadArchitecturalFees): its posting
''' date, amount, description and the AR transaction that charged it. Delete removes the record
''' through the DeleteArchitecturalFee procedure; the transaction itself is reversed by the caller.
''' </summary>
Public Class ArcFee
    Public Property FeeID As Integer
    Public Property ArcItemID As Integer
    Public Property PostingDate As Date
    Public Property Amount As Decimal
    Public Property Description As String = ""
    Public Property ARTransactionID As Integer

    Public Sub New()
    End Sub

    ''' <summary>Columns the row lacks keep their defaults.</summary>
    Public Sub New(ByVal dr As DataRow)
        FeeID = Col(dr, "FeeID", Function(v) iNull(v))
        ArcItemID = Col(dr, "ArcItemID", Function(v) iNull(v))
        PostingDate = Col(dr, "PostingDate", Function(v) dNull(v))
        Amount = Col(dr, "Amount", Function(v) decNull(v))
        Description = Col(dr, "Description", Function(v) sNull(v))
        ARTransactionID = Col(dr, "ARTransactionID", Function(v) iNull(v))
    End Sub

    Private Shared Function Col(Of T)(dr As DataRow, name As String, read As Func(Of Object, T)) As T
        If dr.Table.Columns.Contains(name) Then Return read(dr(name))
        Return Nothing
    End Function

    ''' <summary>Returns False with erMsg set when the procedure fails or throws.</summary>
    Public Function Delete(ByRef erMsg As String) As Boolean
        Try
            Dim prms As OleDbParameter() = CType((New ArrayList From {
                AlmeVo.BuildParam.BuildParam(OleDbType.Integer, FeeID, "@FeeID"),
                AlmeVo.BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID")
            }).ToArray(GetType(OleDbParameter)), OleDbParameter())
            Return Common_Objects.Globals.DT.ExecuteSP("[DeleteArchitecturalFee]", prms, erMsg)
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function
End Class
