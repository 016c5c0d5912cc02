' Represents one link between a contact and a unit account, holding the link ID, role flags
' (owner, primary, occupant, primary occupant, third party, renter), an ACH flag and the acting
' user's reference ID. The DataRow constructors fill the ID and flags through
' LoadLinkContactToUserAccount. Save needs UnitAccount and Contact assigned first. It sends every
' field to the SaveUnitAccountContact stored procedure via LoadDBParams, takes a new link's ID
' from the last output parameter, then bulk-saves the contact's mailing matrix entries. Delete
' flags the link row by its ID, and Copy builds an unsaved duplicate.
Imports AlmeVo
Imports SharedObjects

Public Class UnitAccountContact
    Private mUnitAccountContactID As Integer
    Private mContact As CommonClasses.Contact
    Private mUnitAccount As UnitAccount
    ''' <summary>
    ''' Defaults to True, so a link built with the parameterless constructor counts as an owner
    ''' until set otherwise; loading from a row overwrites it.
    ''' </summary>
    Private mIsOwner As Boolean = True
    Private mIsPrimary As Boolean = False
    Private mIsOccupant As Boolean = False
    Private mIsPrimaryOccupant As Boolean = False
    Private mIs3rdParty As Boolean = False
    Private mIsRenter As Boolean = False
    Private mACH As Boolean = False
    Private mUserRefID As Integer = 0

    Public Property UnitAccountContactID As Integer
        Get
            Return mUnitAccountContactID
        End Get
        Set(value As Integer)
            mUnitAccountContactID = value
        End Set
    End Property

    Public Property Contact As CommonClasses.Contact
        Get
            Return mContact
        End Get
        Set(value As CommonClasses.Contact)
            mContact = value
        End Set
    End Property

    Public Property UnitAccount As UnitAccount
        Get
            Return mUnitAccount
        End Get
        Set(value As UnitAccount)
            mUnitAccount = value
        End Set
    End Property

    Public Property IsOwner As Boolean
        Get
            Return mIsOwner
        End Get
        Set(value As Boolean)
            mIsOwner = value
        End Set
    End Property

    Public Property IsPrimary As Boolean
        Get
            Return mIsPrimary
        End Get
        Set(value As Boolean)
            mIsPrimary = value
        End Set
    End Property

    Public Property IsOccupant As Boolean
        Get
            Return mIsOccupant
        End Get
        Set(value As Boolean)
            mIsOccupant = value
        End Set
    End Property

    Public Property IsPrimaryOccupant As Boolean
        Get
            Return mIsPrimaryOccupant
        End Get
        Set(value As Boolean)
            mIsPrimaryOccupant = value
        End Set
    End Property

    Public Property Is3rdParty As Boolean
        Get
            Return mIs3rdParty
        End Get
        Set(value As Boolean)
            mIs3rdParty = value
        End Set
    End Property

    Public Property IsRenter As Boolean
        Get
            Return mIsRenter
        End Get
        Set(value As Boolean)
            mIsRenter = value
        End Set
    End Property

    Public Property ACH As Boolean
        Get
            Return mACH
        End Get
        Set(value As Boolean)
            mACH = value
        End Set
    End Property

    Public Sub New()
        If gUsr IsNot Nothing Then mUserRefID = gUsr.RefID
    End Sub

    Public Sub New(ByVal dr As DataRow)
        If gUsr IsNot Nothing Then mUserRefID = gUsr.RefID
        LoadLinkContactToUserAccount(dr)
    End Sub

    Public Sub New(ByVal dr As DataRow, ByVal sconnstr As String, ByVal wsurl As String, _
                   ByVal cntyp As AlmeVo.Enums.ConnectionTypes, ByVal UserRefID As Integer)
        ' Replaces the global DT data object, which Save and Delete then use, so any other code
        ' reading DT afterwards also gets this connection.
        Globals.DT = New CaliberData.Data(sconnstr, wsurl, cntyp)
        mUserRefID = UserRefID
        LoadLinkContactToUserAccount(dr)
    End Sub

    ''' <summary>
    ''' Only the ID and flags come from the row, with 0 passed as the default for null values;
    ''' Contact and UnitAccount stay unset and must be assigned before Save.
    ''' </summary>
    Private Sub LoadLinkContactToUserAccount(ByVal dr As DataRow)
        mUnitAccountContactID = CInt(iNull(dr("UnitAccountContactID"), 0, True))

        mIsOwner = CBool(bNull(dr("IsOwner"), 0, True))
        mIsPrimary = CBool(bNull(dr("IsPrimary"), 0, True))
        mIsOccupant = CBool(bNull(dr("IsOccupant"), 0, True))
        mIsPrimaryOccupant = CBool(bNull(dr("IsPrimaryOccupant"), 0, True))
        mIs3rdParty = CBool(bNull(dr("Is3rdParty"), 0, True))
        mIsRenter = CBool(bNull(dr("IsRenter"), 0, True))

        ' ACH is read only when the row's table has that column; otherwise mACH keeps its False
        ' default.
        If dr.Table.Columns.Contains("ACH") Then
            mACH = CBool(bNull(dr("ACH"), 0, True))
        End If
    End Sub

    ''' <summary>
    ''' Builds the stored procedure's inputs from the current fields; the output parameter must stay
    ''' last because Save reads the new ID by that position.
    ''' </summary>
    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Dim al As New ArrayList
        With al
            .Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mUnitAccountContactID, "@UnitAccountContactID", ParameterDirection.Input, 0))
            ' Both mUnitAccount and mContact are dereferenced here, so both must be set before
            ' this runs.
            .Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mUnitAccount.ID, "@UnitAccountID", ParameterDirection.Input, 0))
            .Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mContact.ContactID, "@ContactID", ParameterDirection.Input, 0))

            .Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsOwner, "@IsOwner", ParameterDirection.Input, 0))
            .Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsPrimary, "@IsPrimary", ParameterDirection.Input, 0))
            .Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsOccupant, "@IsOccupant", ParameterDirection.Input, 0))
            .Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsPrimaryOccupant, "@IsPrimaryOccupant", ParameterDirection.Input, 0))
            .Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIs3rdParty, "@Is3rdParty", ParameterDirection.Input, 0))
            .Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsRenter, "@IsRenter", ParameterDirection.Input, 0))
            .Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mUserRefID, "@UserID", ParameterDirection.Input, 0))

            ' Output slot for the ID the procedure assigns; it starts at 0.
            .Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
        End With

        Return CType(al.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
    End Function

    ''' <summary>
    ''' Returns False with eMsg set when UnitAccount is missing or the procedure fails, and shows a
    ''' message box in the second case; otherwise the result is whatever the mailing matrix bulk
    ''' save returns.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        If mUnitAccount Is Nothing Then
            eMsg = "Unknown UnitAccount"
            Return False
        End If

        Dim pList As OleDb.OleDbParameter() = LoadDBParams()
        If Not DT.ExecuteSP("SaveUnitAccountContact", pList, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If
        ' Only a link not yet stored takes the output ID. For example, ID 0 with @NewID 57 becomes
        ' 57, while an existing ID of 12 is kept. A null output becomes 0.
        If mUnitAccountContactID <= 0 Then mUnitAccountContactID = CInt(iNull(pList(pList.Length - 1).Value, 0, True))

        'save independent MMS data
        For Each mms In mContact.MailingMatrices
            ' Stamps each mailing matrix entry with the contact's ID and the Contact user type, so
            ' the bulk save files them under this contact rather than under the link.
            mms.RefID = mContact.ContactID
            mms.UserType = CommonClasses.MailingMatrixItem.UserTypes.Contact
        Next

        ' The connection parameters are rebuilt from DT and gUsr, not from mUserRefID.
        Return CommonClasses.MailingMatrixSettings.BulkSave(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), mContact.MailingMatrices, eMsg)

    End Function

    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sSQL As String = ""
        ' Flags this link deleted by its own ID; the contact and its e-mails stay.
        sSQL = "UPDATE LinkContactToUnitAccount SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = ? WHERE UnitAccountContactID = ?"
        ' Cleared so that success is judged only by ExecuteSQL leaving eMsg empty; its return
        ' value is not checked.
        eMsg = ""
        ' The two parameters fill the ? placeholders by position: the user ID goes to ModifiedBy,
        ' then the link ID goes to the WHERE clause.
        DT.ExecuteSQL(sSQL, eMsg, New List(Of OleDb.OleDbParameter) From {
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mUserRefID, "@UserID"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mUnitAccountContactID, "@UnitAccountContactID")})
        Return String.IsNullOrEmpty(eMsg)
    End Function

    Public Function Copy() As UnitAccountContact
        Return New UnitAccountContact With {.Contact = mContact.Copy,
                                            .IsOccupant = mIsOccupant,
                                            .IsOwner = mIsOwner,
                                            .IsPrimary = mIsPrimary,
                                            .IsPrimaryOccupant = mIsPrimaryOccupant,
                                            .Is3rdParty = mIs3rdParty,
                                            .IsRenter = mIsRenter,
                                            .UnitAccountContactID = 0,
                                            .ACH = mACH}
    End Function
End Class
