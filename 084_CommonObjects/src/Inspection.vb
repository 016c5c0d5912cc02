' Holds one inspection record in memory and moves it to and from the database through OleDb
' helpers. An instance is filled either by hand or from a DataRow, and its attached documents are
' loaded separately into the shared Documents list. Save writes the record through the
' SaveInspection procedure, takes the new key from an output parameter, and then saves or deletes
' each pending document against that key. Delete removes the record through a generic DeleteObject
' call. Inspector and Proxy are only read from the row; the save parameters do not include them.
Imports System.Data.OleDb
Imports SharedObjects
Imports AlmeVo
Imports CommonClasses

Public Class Inspection
    Private mInspectionID As Integer
    Private mInspectionDate As Date
    Private mGroupID As Integer
    Private mInspectedBy As Integer
    Private mInspector As String = ""
    Private mProxy As String = ""
    Private mNotes As String = ""
    Private mDocuments As New ArrayList()

    Dim mParams() As OleDb.OleDbParameter

    Public Property InspectionID() As Integer
        Get
            Return mInspectionID
        End Get
        Set(ByVal value As Integer)
            mInspectionID = value
        End Set
    End Property

    Public Property InspectionDate() As Date
        Get
            Return mInspectionDate
        End Get
        Set(ByVal value As Date)
            mInspectionDate = value
        End Set
    End Property

    Public Property GroupID() As Integer
        Get
            Return mGroupID
        End Get
        Set(ByVal value As Integer)
            mGroupID = value
        End Set
    End Property

    Public Property InspectedBy() As Integer
        Get
            Return mInspectedBy
        End Get
        Set(ByVal value As Integer)
            mInspectedBy = value
        End Set
    End Property

    Public Property Inspector() As String
        Get
            Return mInspector
        End Get
        Set(ByVal value As String)
            mInspector = value
        End Set
    End Property

    Public Property Proxy() As String
        Get
            Return mProxy
        End Get
        Set(ByVal value As String)
            mProxy = value
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return mNotes
        End Get
        Set(ByVal value As String)
            mNotes = value
        End Set
    End Property

    Public Property Documents() As ArrayList
        Get
            Return mDocuments
        End Get
        Set(ByVal value As ArrayList)
            mDocuments = value
        End Set
    End Property

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Each of the seven columns is read by name, so the row must contain all of them, because
    ''' DataRow.Item throws for an unknown column. Documents are not filled here; LoadDocuments must
    ''' be called separately.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mInspectionID = xNullFunctions.iNull(dr.Item("InspectionID"), 0, True)
        mInspectionDate = xNullFunctions.dNull(dr.Item("InspectionDate"), 0, True)
        mGroupID = xNullFunctions.iNull(dr.Item("GroupID"), 0, True)
        mInspectedBy = xNullFunctions.iNull(dr.Item("InspectedBy"), 0, True)
        mInspector = xNullFunctions.sNull(dr.Item("Inspector"), 0, True)
        mProxy = xNullFunctions.sNull(dr.Item("Proxy"), 0, True)
        mNotes = xNullFunctions.sNull(dr.Item("Notes"), 0, True)
    End Sub

    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Return New ArrayList From {
            BuildParam.BuildParam(OleDbType.Integer, mInspectionID, "@InspectionID", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Date, mInspectionDate, "@InspectionDate", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Integer, mGroupID, "@GroupID", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.Integer, mInspectedBy, "@InspectedBy", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDbType.LongVarChar, mNotes, "@Notes", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
        }.ToArray(GetType(OleDbParameter))
    End Function

    ''' <summary>
    ''' The list is cleared first. An inspection with no ID yet returns True with no documents, and
    ''' no query is run.
    ''' </summary>
    Public Function LoadDocuments(ByRef erMsg As String) As Boolean
        Try
            Dim ds As New DataSet
            Dim sSQL As String = ""
            mDocuments.Clear()
            If mInspectionID > 0 Then

                ' Both values are concatenated into the command text as integers, so the object
                ' type and the inspection ID decide which documents come back.
                sSQL = "EXEC LoadDocuments " & xNullFunctions.iNull(AlmeVo.Enums.ObjectTypes.Inspection, 1, True) & ", " & xNullFunctions.iNull(mInspectionID, 1, True)

                If DT.SelectFill(sSQL, "Docs", ds, erMsg) Then
                    ' A missing result table counts as a failure, while an empty table succeeds
                    ' with no documents.
                    If ds.Tables("Docs") IsNot Nothing Then
                        For Each dr As DataRow In ds.Tables("Docs").Rows
                            mDocuments.Add(New Document(dr))
                        Next

                        Return True
                    Else
                        Return False

                    End If
                Else
                    Return False

                End If


            End If

        Catch ex As Exception

            ' Any exception becomes the message and a False result. Documents added before the
            ' failure stay in the list.
            erMsg = ex.Message
            Return False


        End Try

        ' Reached only when the inspection has no positive ID, which the summary treats as a
        ' successful empty load.
        Return True


    End Function


    Public Function Save(ByRef eMsg As String) As Boolean
        ' This check comes before any database call, so an inspection without a group is never
        ' written.
        If mGroupID <= 0 Then
            eMsg = "Inspection did not save because the GroupID was missing.  Please close and reopen this Group dashboard and then try again."
            Return False
        End If
        ' The parameters are rebuilt on every save, so they carry the current field values and a
        ' fresh output slot.
        mParams = LoadDBParams()
        If Not DT.ExecuteSP("SaveInspection", mParams, eMsg) Then
            ' The error is shown in a message box here and is also returned in eMsg.
            MsgBox(eMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Save Error")
            Return False
        Else
            ' The new key must be in place before the documents loop, so that newly attached
            ' documents are saved against this inspection.
            If mInspectionID <= 0 Then
                ' For a new inspection with ID 0, if the procedure returns 57 in @NewID, the ID
                ' becomes 57 and every pending document below is saved with ItemID 57. An existing
                ' positive ID is kept whatever the output holds.
                mInspectionID = AlmeVo.xNullFunctions.iNull(mParams(mParams.Length - 1).Value, 0, True)
            End If
            ' Only new, changed or delete-marked documents touch the database; documents in any
            ' other state are left alone. The inspection save result is returned whatever the
            ' document calls report.
            For Each d As Document In mDocuments
                Select Case d.State
                    Case Enums.ObjectStates.New, Enums.ObjectStates.Modified
                        d.ItemID = mInspectionID
                        d.ItemType = Enums.ObjectTypes.Inspection
                        ' A new ConnectionParameters is built for each document. Each document
                        ' call writes into the same eMsg, so it holds whatever the last call left
                        ' there.
                        d.Save(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), eMsg)
                    Case Enums.ObjectStates.Deleted
                        d.Delete(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), eMsg)
                End Select
            Next
            Return True
        End If

    End Function


    ''' <summary>
    ''' The delete goes through DeleteObject under the Inspection object type, and attached
    ''' documents are not handled here.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sSQL As String = ""

        ' The type, ID and user are joined into the command text. For ID 12 and user 3 this gives
        ' "EXEC DeleteObject <type>, 12, 3".
        sSQL = "EXEC DeleteObject " & xNullFunctions.iNull(Enums.ObjectTypes.Inspection, 1, True) & ", " & xNullFunctions.iNull(mInspectionID, 1, True) & ", " & xNullFunctions.iNull(gUsr.RefID, 1, True)

        ' The result of ExecuteSQL is passed straight back, and any error text comes back through
        ' eMsg.
        If Not DT.ExecuteSQL(sSQL, eMsg, Nothing) Then
            Return False
        Else
            Return True
        End If

    End Function

End Class
