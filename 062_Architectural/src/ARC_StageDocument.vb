Imports System.Data.OleDb
Imports AlmeVo
Imports SharedObjects

''' <summary>
''' A document sent when a submission reaches (Arrival) or leaves (Departure) a review stage, for one
''' submission type. It loads from a row of ARC_LoadStageDocuments, saves through
''' ARC_SaveStageDocument, and Delete flags the row as deleted instead of removing it.
''' </summary>
Public Class ARC_StageDocument

  Public Enum StageDocumentTypes
    Arrival = 0
    Departure = 1
  End Enum

  Public Property StageDocumentID As Integer
  Public Property StageID As Integer
  Public Property ProcessID As Integer
  Public Property ClientID As Integer
  Public Property SubmissionTypeID As Integer
  Public Property DocumentID As Integer
  Public Property Name As String = ""
  Public Property Type As StageDocumentTypes
  Public Property State As Enums.ObjectStates

  ''' <summary>
  ''' Returns the name so that list controls show the document by its name.
  ''' </summary>
  Public Overrides Function ToString() As String
    Return Name
  End Function

  Public Sub New()
    ' A new document starts as Created, so the stage's save loop inserts it.
    State = Enums.ObjectStates.Created
  End Sub

  Public Sub New(dr As DataRow)
    StageDocumentID = xNullFunctions.iNull(dr("StageDocumentID"), 0, True)
    StageID = xNullFunctions.iNull(dr("StageID"), 0, True)
    ProcessID = xNullFunctions.iNull(dr("ProcessID"), 0, True)
    ClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
    SubmissionTypeID = xNullFunctions.iNull(dr("SubmissionTypeID"), 0, True)
    DocumentID = xNullFunctions.iNull(dr("DocumentID"), 0, True)
    Name = xNullFunctions.sNull(dr("Name"), 0, True)
    Type = xNullFunctions.iNull(dr("Type"), 0, True)
    State = Enums.ObjectStates.Unmodified
  End Sub

  Public Function Save(ByRef eMsg As String) As Boolean
    Dim sp As OleDbParameter() = {
      BuildParam.BuildParam(OleDbType.Integer, StageDocumentID, "@StageDocumentID"),
      BuildParam.BuildParam(OleDbType.Integer, StageID, "@StageID"),
      BuildParam.BuildParam(OleDbType.Integer, ProcessID, "@ProcessID"),
      BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID"),
      BuildParam.BuildParam(OleDbType.Integer, SubmissionTypeID, "@SubmissionTypeID"),
      BuildParam.BuildParam(OleDbType.Integer, DocumentID, "@DocumentID"),
      BuildParam.BuildParam(OleDbType.VarChar, Name, "@Name", ParameterDirection.Input, 200),
      BuildParam.BuildParam(OleDbType.Integer, CInt(Type), "@Type"),
      BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"),
      BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
    }
    If Not DT.ExecuteSP("ARC_SaveStageDocument", sp, eMsg) Then
      MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
      Return False
    End If
    ' Only an unsaved document takes the generated ID.
    If StageDocumentID <= 0 Then StageDocumentID = xNullFunctions.iNull(sp(sp.Length - 1).Value, 0, True)
    State = Enums.ObjectStates.Unmodified
    Return True
  End Function

  Public Sub Delete()
    Dim eMsg As String = ""
    Dim params As New List(Of OleDbParameter) From {
      BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"),
      BuildParam.BuildParam(OleDbType.Integer, StageDocumentID, "@StageDocumentID")
    }
    DT.ExecuteSQL("UPDATE ARC_StageDocuments SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = ? WHERE StageDocumentID = ?", eMsg, params)
    If eMsg <> "" Then MsgBox(eMsg, MsgBoxStyle.Exclamation, "Delete Error")
  End Sub

End Class
