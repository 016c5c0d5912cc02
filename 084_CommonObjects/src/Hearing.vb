' Represents one hearing record linked to a client and a violation, and moves it between a DataRow
' and the database. The row-based constructor fills the fields. Save turns the fields into an
' ordered OleDb parameter array, runs SaveHearing, and for records not yet stored picks up the new
' ID from the output parameter. Delete runs a DeleteObject statement. Both operations go through
' DT and send gUsr.RefID as the acting user.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports SharedObjects
Imports AlmeVo

Public Class Hearing
    Private mHearingID As Integer
    Private mClientID As Integer
    Private mViolationID As Integer
    Private mHearingDate As Date
    Private mLocation As String
    Private mNotes As String

    ''' <summary>
    ''' Rebuilt on every Save by LoadDBParams and kept as a field so Save can read the output
    ''' parameter after the procedure runs.
    ''' </summary>
    Dim mParams() As OleDb.OleDbParameter


    Public Property HearingID() As Integer
        Get
            Return mHearingID
        End Get
        Set(ByVal value As Integer)
            mHearingID = value
        End Set
    End Property

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property

    Public Property ViolationID() As Integer
        Get
            Return mViolationID
        End Get
        Set(ByVal value As Integer)
            mViolationID = value
        End Set
    End Property

    Public Property HearingDate() As Date
        Get
            Return mHearingDate
        End Get
        Set(ByVal value As Date)
            mHearingDate = value
        End Set
    End Property

    Public Property Location() As String
        Get
            Return mLocation
        End Get
        Set(ByVal value As String)
            mLocation = value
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


    ''' <summary>
    ''' Leaves every field at its type default, so HearingID is 0 and Save treats the object as new.
    ''' </summary>
    Public Sub New()


    End Sub


    ''' <summary>
    ''' Each named column must exist in dr, or indexing throws; every value passes through an
    ''' xNullFunctions helper before being stored.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mHearingID = AlmeVo.xNullFunctions.iNull(dr.Item("HearingID"), 0, True)
        mClientID = xNullFunctions.iNull(dr.Item("ClientID"), 0, True)
        mViolationID = xNullFunctions.iNull(dr.Item("ViolationID"), 0, True)
        mHearingDate = xNullFunctions.dNull(dr.Item("HearingDate"), 0, True)
        mLocation = xNullFunctions.sNull(dr.Item("Location"), 0, True)
        mNotes = xNullFunctions.sNull(dr.Item("Notes"), 0, True)
    End Sub

    Private Sub LoadDBParams()

        Dim plist As New ArrayList

        plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mHearingID, "@HearingID", ParameterDirection.Input, 0))
        plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
        plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mViolationID, "@ViolationID", ParameterDirection.Input, 0))
        plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Date, mHearingDate, "@HearingDate", ParameterDirection.Input, 0))
        plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.LongVarChar, mLocation, "@Location", ParameterDirection.Input, 0))
        plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.LongVarChar, mNotes, "@Notes", ParameterDirection.Input, 0))
        plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
        plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

        ' Passing the element type to ToArray produces a typed OleDbParameter array instead of an
        ' Object array.
        mParams = DirectCast(plist.ToArray(GetType(OleDbParameter)), OleDbParameter())

    End Sub

    Public Function Save(ByRef eMsg As String) As Boolean

        LoadDBParams()

        ' Parameters are rebuilt just before this call, so changes made to the properties since
        ' the last save are included.
        If Not DT.ExecuteSP("SaveHearing", mParams, eMsg) Then
            ' eMsg is shown to the user and is also left for the caller, since it is passed ByRef.
            MsgBox(eMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Save Error")
            Return False
        Else
            ' Only a new record, with an ID of 0 or less, takes its ID from @NewID. For example, a
            ' hearing with ID 0 becomes whatever the procedure returned, while one with ID 12
            ' keeps 12.
            If mHearingID <= 0 Then
                mHearingID = AlmeVo.xNullFunctions.iNull(mParams(mParams.Length - 1).Value, 0, True)
            End If
            Return True
        End If

    End Function


    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sSQL As String = ""

        ' Concatenates three integers into the statement: the Hearing object type code, this
        ' hearing's ID, and gUsr.RefID.
        sSQL = "EXEC DeleteObject " & AlmeVo.xNullFunctions.iNull(AlmeVo.Enums.ObjectTypes.Hearing, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(mHearingID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(gUsr.RefID, 1, True)

        ' Unlike Save, no message box is shown on failure; the caller only gets False and eMsg.
        If Not DT.ExecuteSQL(sSQL, eMsg, Nothing) Then
            Return False
        Else
            Return True
        End If

    End Function

End Class
