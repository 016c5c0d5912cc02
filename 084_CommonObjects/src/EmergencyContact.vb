' Represents one emergency contact on a unit account and persists it. A contact is loaded from a
' DataRow or created blank, edited through plain properties, then written with the
' SaveEmergencyContact stored procedure or removed with a DeleteObject call. State starts as New
' for blank objects and NoChange for loaded ones, and Save resets it to NoChange. Both Save and
' Delete send gUsr.RefID as the acting user, and Save picks up a generated ECID from the last
' output parameter when the contact had none.
Imports System.Data.OleDb
Imports AlmeVo.BuildParam
Imports SharedObjects
Imports Enums = AlmeVo.Enums
Imports xNullFunctions = AlmeVo.xNullFunctions

''' <summary>
''' Emergency contact for an individual.
''' Not smart about self-erasure if necessary, a higher level will need to remove an individual if needed.
''' Assume no validation, higher level responsibility.
''' </summary>
Public Class EmergencyContact
    Private mECID As Integer
    ''' <summary>
    ''' Emergency contact internal ID
    ''' </summary>
    Public Property ECID() As Integer
        Get
            Return mECID
        End Get
        Set(ByVal value As Integer)
            mECID = value
        End Set
    End Property

    Private mUnitAccountID As Integer
    Public Property UnitAccountID() As Integer
        Get
            Return mUnitAccountID
        End Get
        Set(ByVal value As Integer)
            mUnitAccountID = value
        End Set
    End Property

    Private mName As String
    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property

    Private mPrimaryPhone As String
    Public Property PrimaryPhone() As String
        Get
            Return mPrimaryPhone
        End Get
        Set(ByVal value As String)
            mPrimaryPhone = value
        End Set
    End Property

    Private mSecondaryPhone As String
    Public Property SecondaryPhone() As String
        Get
            Return mSecondaryPhone
        End Get
        Set(ByVal value As String)
            mSecondaryPhone = value
        End Set
    End Property

    Private mEmail As String
    Public Property Email() As String
        Get
            Return mEmail
        End Get
        Set(ByVal value As String)
            mEmail = value
        End Set
    End Property

    Private mRelationship As String
    Public Property Relationship() As String
        Get
            Return mRelationship
        End Get
        Set(ByVal value As String)
            mRelationship = value
        End Set
    End Property

    ''' <summary>
    ''' Display order for Emergency Contact.  1,2,3
    ''' </summary>
    Private mDisplayOrder As Integer
    Public Property DisplayOrder() As Integer
        Get
            Return mDisplayOrder
        End Get
        Set(ByVal value As Integer)
            mDisplayOrder = value
        End Set
    End Property

    ''' <summary>
    ''' State of an object
    ''' </summary>
    Private mState As Enums.ObjectStates = Enums.ObjectStates.NoChange
    ''' <summary>
    ''' Setters leave State alone, and only the constructors, Save and Clone assign it, so any other
    ''' marking has to come from callers.
    ''' </summary>
    Public Property State() As Enums.ObjectStates
        Get
            Return mState
        End Get
        Set(ByVal value As Enums.ObjectStates)
            mState = value
        End Set
    End Property

    ''' <summary>
    ''' Parameters for saving
    ''' </summary>
    Private mParams() As OleDbParameter

    ''' <summary>
    ''' Create a new emergency contact
    ''' </summary>
    Public Sub New()
        ' A blank contact starts as New with ECID 0, so Save will adopt the generated ID.
        mState = Enums.ObjectStates.[New]
    End Sub

    ''' <summary>
    ''' A datarow containing emergency contact information
    ''' </summary>
    ''' <param name="dr">DataRow with Emergency Contact Fields</param>
    Public Sub New(ByVal dr As DataRow)
        ' Each column is read through the xNullFunctions helpers. The row must contain all eight
        ' columns named here, or the DataRow indexer throws.
        mECID = xNullFunctions.iNull(dr("ECID"))
        mUnitAccountID = xNullFunctions.iNull(dr("UnitAccountID"))

        mName = xNullFunctions.sNull(dr("Name"))
        mPrimaryPhone = xNullFunctions.sNull(dr("PrimaryPhone"))
        mSecondaryPhone = xNullFunctions.sNull(dr("SecondaryPhone"))
        mEmail = xNullFunctions.sNull(dr("Email"))
        mRelationship = xNullFunctions.sNull(dr("Relationship"))
        mDisplayOrder = xNullFunctions.iNull(dr("DisplayOrder"))

        ' Freshly loaded values match the stored record, hence NoChange.
        mState = Enums.ObjectStates.NoChange
    End Sub


    ''' <summary>
    ''' Load the params needed to save
    ''' </summary>
    Private Function LoadDBParameters() As OleDbParameter()
        Dim p As New ArrayList
        ' An ECID of 0 or less stands for a new contact. @NewID must remain last because Save
        ' reads the key from the final slot.
        p.Add(BuildParam(OleDbType.Integer, mECID, "@ECID"))
        p.Add(BuildParam(OleDbType.Integer, mUnitAccountID, "@UnitAccountID"))
        ' The lengths given here are passed to BuildParam alongside each text value.
        p.Add(BuildParam(OleDbType.VarChar, mName, "@Name", ParameterDirection.Input, 100))
        p.Add(BuildParam(OleDbType.VarChar, mPrimaryPhone, "@PrimaryPhone", ParameterDirection.Input, 50))
        p.Add(BuildParam(OleDbType.VarChar, mSecondaryPhone, "@SecondaryPhone", ParameterDirection.Input, 50))
        p.Add(BuildParam(OleDbType.VarChar, mEmail, "@Email", ParameterDirection.Input, 200))
        p.Add(BuildParam(OleDbType.VarChar, mRelationship, "@Relationship", ParameterDirection.Input, 50))
        p.Add(BuildParam(OleDbType.Integer, mDisplayOrder, "@DisplayOrder"))

        ' The acting user is recorded from gUsr.RefID.
        p.Add(BuildParam(OleDbType.Integer, gUsr.RefID, "@EmployeeID"))
        p.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Return p.ToArray(GetType(OleDbParameter))
    End Function


    ''' <summary>
    ''' Save to the database the emergency contact
    ''' </summary>
    ''' <param name="eMsg">Error Msg</param>
    Public Function Save(ByRef eMsg As String) As Boolean
        ' The parameters are kept in mParams so the output value can still be read after the call.
        mParams = LoadDBParameters()
        If (Not DT.ExecuteSP("SaveEmergencyContact", mParams, eMsg)) Then
            ' A failure is shown in a message box as well as returned through eMsg. Exceptions are
            ' not caught here and propagate to the caller.
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If
        ' Any non-positive ECID is replaced by the returned key; for example, a new contact with
        ' ECID 0 takes the @NewID value.
        If mECID <= 0 Then
            mECID = xNullFunctions.iNull(mParams(mParams.Length - 1).Value)
        End If

        mState = Enums.ObjectStates.NoChange
        Return True
    End Function


    ''' <summary>
    ''' Delete the emergency contact
    ''' </summary>
    ''' <param name="eMsg">ErrorMessage</param>
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim S As String = ""
        ' Builds an EXEC DeleteObject call from three integers: the EmergencyContact object type,
        ' mECID and the acting user, each passed through iNull with a second argument of 1.
        S = "EXEC DeleteObject " & xNullFunctions.iNull(Enums.ObjectTypes.EmergencyContact, 1) & ", " &
            xNullFunctions.iNull(mECID, 1) & ", " &
            xNullFunctions.iNull(gUsr.RefID, 1)
        ' Success changes neither State nor ECID on this object.
        If (Not DT.ExecuteSQL(S, eMsg)) Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Copies every public property, including ECID and State, so saving the clone targets the same
    ''' record. mParams is not copied, and the copied State replaces the New state that the
    ''' constructor set.
    ''' </summary>
    Public Function Clone() As EmergencyContact
        Dim dbNew As New EmergencyContact
        dbNew.DisplayOrder = DisplayOrder
        dbNew.ECID = ECID
        dbNew.Email = Email
        dbNew.Name = Name
        dbNew.PrimaryPhone = PrimaryPhone
        dbNew.Relationship = Relationship
        dbNew.SecondaryPhone = SecondaryPhone
        dbNew.State = State
        dbNew.UnitAccountID = UnitAccountID
        Return dbNew
    End Function
End Class
