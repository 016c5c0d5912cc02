' Holds one other occupant tied to an applicant as plain read-write properties over private
' fields. The fields are filled either one by one after the empty constructor or all at once from
' a database row. The row constructor is the only place the class reads data, and nothing here
' writes it back.
Imports AlmeVo

Public Class ApplicantOtherOccupant

    Private mOtherOccupantID As Integer
    Private mApplicantID As Integer
    Private mName As String
    Private mRelationship As String
    Private mSex As Enums.Sex
    Private mIDNumber As String
    Private mIDSource As String
    Private mDOB As Date
    Private mSSN As String

    Public Property OtherOccupantID As Integer
        Get
            Return mOtherOccupantID
        End Get
        Set(value As Integer)
            mOtherOccupantID = value
        End Set
    End Property
    ''' <summary>
    ''' NewProperty reads and writes mApplicantID, which the row constructor fills from the
    ''' ApplicantID column; no other property exposes that field.
    ''' </summary>
    Public Property NewProperty As Integer
        Get
            Return mApplicantID
        End Get
        Set(value As Integer)
            mApplicantID = value
        End Set
    End Property
    Public Property Name As String
        Get
            Return mName
        End Get
        Set(value As String)
            mName = value
        End Set
    End Property
    Public Property Relationship As String
        Get
            Return mRelationship
        End Get
        Set(value As String)
            mRelationship = value
        End Set
    End Property
    Public Property Sex As Enums.Sex
        Get
            Return mSex
        End Get
        Set(value As Enums.Sex)
            mSex = value
        End Set
    End Property
    Public Property IDNumber As String
        Get
            Return mIDNumber
        End Get
        Set(value As String)
            mIDNumber = value
        End Set
    End Property
    Public Property IDSource As String
        Get
            Return mIDSource
        End Get
        Set(value As String)
            mIDSource = value
        End Set
    End Property
    Public Property DOB As Date
        Get
            Return mDOB
        End Get
        Set(value As Date)
            mDOB = value
        End Set
    End Property
    Public Property SSN As String
        Get
            Return mSSN
        End Get
        Set(value As String)
            mSSN = value
        End Set
    End Property

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Each value is looked up by column name, so the row's table must have all nine columns or the
    ''' DataRow indexer throws. Text columns go through sNull, whole numbers through iNull and the
    ''' date through dNull.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mOtherOccupantID = iNull(dr("OtherOccupantID"))
        mApplicantID = iNull(dr("ApplicantID"))
        mName = sNull(dr("Name"))
        mRelationship = sNull(dr("Relationship"))
        ' Sex is read through iNull and stored as the Enums.Sex member with that number.
        mSex = iNull(dr("Sex"))
        mIDNumber = sNull(dr("IDNumber"))
        mIDSource = sNull(dr("IDSource"))
        mDOB = dNull(dr("DOB"))
        mSSN = sNull(dr("SSN"))

    End Sub
End Class
