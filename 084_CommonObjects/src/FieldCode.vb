' Holds one field code record: an integer ID, code and description strings, category flags, source
' strings, demo data and an optional demo image. An instance is either made blank and filled
' through its properties, or loaded in one step from a DataRow. In that case each column goes
' through the xNullFunctions helper that matches its field's type. ToString returns the code, so a
' bound control shows that value. Each property only reads and writes its own private field, with
' no checks and no state shared between instances.
Imports System.Drawing
Imports AlmeVo

''' <summary>
''' Field code row with a set of category flags. The parameterless constructor leaves every string
''' Nothing and every flag False.
''' </summary>
Public Class FieldCode

#Region "Properties"

    ''' <summary>
    ''' ID is loaded from the "ID" column through iNull; the setter accepts any integer and does no
    ''' uniqueness or range check.
    ''' </summary>
    Private mID As Integer
    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property

    Private mCode As String
    Public Property Code() As String
        Get
            Return mCode
        End Get
        Set(ByVal value As String)
            mCode = value
        End Set
    End Property

    ''' <summary>
    ''' Violation through Email are separate flags with no link between them, so any number of them,
    ''' including none, may be True at once.
    ''' </summary>
    Private mViolation As Boolean
    Public Property Violation() As Boolean
        Get
            Return mViolation
        End Get
        Set(ByVal value As Boolean)
            mViolation = value
        End Set
    End Property

    Private mWorkOrder As Boolean
    Public Property WorkOrder() As Boolean
        Get
            Return mWorkOrder
        End Get
        Set(ByVal value As Boolean)
            mWorkOrder = value
        End Set
    End Property

    Private mDelinquency As Boolean
    Public Property Delinquency() As Boolean
        Get
            Return mDelinquency
        End Get
        Set(ByVal value As Boolean)
            mDelinquency = value
        End Set
    End Property

    Private mMiscellaneous As Boolean
    Public Property Miscellaneous() As Boolean
        Get
            Return mMiscellaneous
        End Get
        Set(ByVal value As Boolean)
            mMiscellaneous = value
        End Set
    End Property

    Private mArchitectural As Boolean
    Public Property Architectural() As Boolean
        Get
            Return mArchitectural
        End Get
        Set(ByVal value As Boolean)
            mArchitectural = value
        End Set
    End Property

    Private mMaintenanceCompany As Boolean
    Public Property MaintenanceCompany() As Boolean
        Get
            Return mMaintenanceCompany
        End Get
        Set(ByVal value As Boolean)
            mMaintenanceCompany = value
        End Set
    End Property

    Private mEscrowDocuments As Boolean
    Public Property EscrowDocuments() As Boolean
        Get
            Return mEscrowDocuments
        End Get
        Set(ByVal value As Boolean)
            mEscrowDocuments = value
        End Set
    End Property

    Private mReportCoverSheet As Boolean
    Public Property ReportCoverSheet() As Boolean
        Get
            Return mReportCoverSheet
        End Get
        Set(ByVal value As Boolean)
            mReportCoverSheet = value
        End Set
    End Property

    Private mEmail As Boolean
    Public Property Email() As Boolean
        Get
            Return mEmail
        End Get
        Set(ByVal value As Boolean)
            mEmail = value
        End Set
    End Property

    Private mDescription As String
    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing here ties IsImage to DemoImage, so a row loaded with IsImage True still has
    ''' DemoImage Nothing after construction.
    ''' </summary>
    Private mIsImage As Boolean
    Public Property IsImage() As Boolean
        Get
            Return mIsImage
        End Get
        Set(ByVal value As Boolean)
            mIsImage = value
        End Set
    End Property

    ''' <summary>
    ''' Source, SourceCC and SourceVendor are stored exactly as given; the setters do not trim,
    ''' validate or cross-check them.
    ''' </summary>
    Private mSource As String
    Public Property Source() As String
        Get
            Return mSource
        End Get
        Set(ByVal value As String)
            mSource = value
        End Set
    End Property

    Private mSourceCC As String
    Public Property SourceCC() As String
        Get
            Return mSourceCC
        End Get
        Set(ByVal value As String)
            mSourceCC = value
        End Set
    End Property

    Private mSourceVendor As String
    Public Property SourceVendor() As String
        Get
            Return mSourceVendor
        End Get
        Set(ByVal value As String)
            mSourceVendor = value
        End Set
    End Property

    ''' <summary>
    ''' DemoData stays a string and is never turned into DemoImage by this class.
    ''' </summary>
    Private mDemoData As String
    Public Property DemoData() As String
        Get
            Return mDemoData
        End Get
        Set(ByVal value As String)
            mDemoData = value
        End Set
    End Property

    ''' <summary>
    ''' The DataRow constructor never fills this; it stays Nothing until a caller assigns an image.
    ''' </summary>
    Private mDemoImage As Image
    Public Property DemoImage() As Image
        Get
            Return mDemoImage
        End Get
        Set(ByVal value As Image)
            mDemoImage = value
        End Set
    End Property

    ''' <summary>
    ''' ColumnName is the last value the DataRow constructor loads, through sNull.
    ''' </summary>
    Private mColumnName As String
    Public Property ColumnName() As String
        Get
            Return mColumnName
        End Get
        Set(ByVal value As String)
            mColumnName = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' List and combo controls display the code. This returns Nothing for an instance built with
    ''' New() until Code is set.
    ''' </summary>
    Public Overrides Function ToString() As String
        ' The field is returned directly, so a control that calls ToString again after Code
        ' changes sees the new value.
        Return mCode
    End Function

#Region "Constructors and destructors"

    ''' <summary>
    ''' Callers that build a record by hand start here and set each property themselves; nothing
    ''' marks which properties were set.
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    ''' Every column read here must exist in the row. Property and column names match except
    ''' EscrowDocuments, which reads "EscrowDocs".
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        ' The row is only read, never written. The integer field uses iNull, string fields use
        ' sNull and flag fields use bNull, so a field whose type changes needs the matching helper
        ' here.
        mID = xNullFunctions.iNull(dr("ID"))
        mCode = xNullFunctions.sNull(dr("Code"))
        mViolation = xNullFunctions.bNull(dr("Violation"))
        mWorkOrder = xNullFunctions.bNull(dr("WorkOrder"))
        mDelinquency = xNullFunctions.bNull(dr("Delinquency"))
        mMiscellaneous = xNullFunctions.bNull(dr("Miscellaneous"))
        mArchitectural = xNullFunctions.bNull(dr("Architectural"))
        mMaintenanceCompany = xNullFunctions.bNull(dr("MaintenanceCompany"))
        ' The column name differs from the property name, so a rename must change both places.
        mEscrowDocuments = xNullFunctions.bNull(dr("EscrowDocs"))
        mReportCoverSheet = xNullFunctions.bNull(dr("ReportCoverSheet"))
        mEmail = xNullFunctions.bNull(dr("Email"))
        ' Description is read here with the strings, although the flags come between Code and
        ' Description in the property order.
        mDescription = xNullFunctions.sNull(dr("Description"))
        mIsImage = xNullFunctions.bNull(dr("IsImage"))
        ' DemoData is read before Source, out of property order; each assignment stands alone, so
        ' the order of these reads does not change the result.
        mDemoData = xNullFunctions.sNull(dr("DemoData"))
        mSource = xNullFunctions.sNull(dr("Source"))
        mSourceCC = xNullFunctions.sNull(dr("SourceCC"))
        mSourceVendor = xNullFunctions.sNull(dr("SourceVendor"))
        mColumnName = xNullFunctions.sNull(dr("ColumnName"))
    End Sub

#End Region


End Class
