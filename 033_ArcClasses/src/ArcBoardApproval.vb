Imports System.Data.OleDb

''' <summary>
''' One board member's vote on an architectural request step: an approval (ApproveType 0, row of
''' Arc_BoardApprovals) or a rejection (ApproveType 1, row of Arc_BoardRejections, whose id and
''' date arrive under ApprovalID and ApprovalDate). Save passes it to the matching procedure.
''' </summary>
Public Class ArcBoardApproval
    Public Property ApprovalID As Integer
    Public Property ArcItemID As Integer
    Public Property StageID As Integer
    Public Property StepID As Integer
    Public Property CContactID As Integer
    Public Property ApprovalDate As Date
    Public Property ApproveType As Integer
    Public Property RejectionReason As String = ""
    Public Property IsDeleted As Boolean

    Public Sub New()
    End Sub

    Public Sub New(ByVal dr As DataRow)
        ApprovalID = AlmeVo.xNullFunctions.iNull(dr("ApprovalID"))
        ArcItemID = AlmeVo.xNullFunctions.iNull(dr("ArcItemID"))
        StageID = AlmeVo.xNullFunctions.iNull(dr("StageID"))
        StepID = AlmeVo.xNullFunctions.iNull(dr("StepID"))
        CContactID = AlmeVo.xNullFunctions.iNull(dr("CContactID"))
        ApprovalDate = AlmeVo.xNullFunctions.dNull(dr("ApprovalDate"))
        ApproveType = AlmeVo.xNullFunctions.iNull(dr("ApproveType"))
        RejectionReason = AlmeVo.xNullFunctions.sNull(dr("RejectionReason"))
    End Sub

    ''' <summary>
    ''' Returns False with erMsg set on any failure. On success ApprovalID holds the id the
    ''' procedure returned (@NewID, the last parameter).
    ''' </summary>
    Public Function Save(ByVal cnSTR As String, ByVal wsURL As String, ByVal cntype As AlmeVo.Enums.ConnectionTypes, ByVal usrid As Integer, ByRef erMsg As String) As Boolean
        Try
            Dim isRejection As Boolean = (ApproveType = 1)
            Dim plist As New ArrayList
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, ApprovalID, If(isRejection, "@RejectionID", "@ApprovalID")))
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, ArcItemID, "@ArcItemID"))
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, StageID, "@StageID"))
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, StepID, "@StepID"))
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, CContactID, "@CContactID"))
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Date, ApprovalDate, If(isRejection, "@RejectionDate", "@ApprovalDate")))
            If isRejection Then plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.LongVarChar, RejectionReason, "@RejectionReason"))
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Boolean, IsDeleted, "@IsDeleted"))
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, usrid, "@UserID"))
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
            Dim prms As OleDbParameter() = plist.ToArray(GetType(OleDbParameter))
            Dim db As New CaliberData.Data(cnSTR, wsURL, cntype)
            If Not db.ExecuteSP(If(isRejection, "[SaveArcBoardRejection]", "[SaveArcBoardApproval]"), prms, erMsg) Then Return False
            ApprovalID = AlmeVo.xNullFunctions.iNull(prms(prms.Length - 1).Value, ApprovalID, True)
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
End Class
