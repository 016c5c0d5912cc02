' Holds one client's mobile settings and moves them between memory and the database through two
' stored procedures. The settings fall into a picture group, a recording group, and groups
' prefixed V and M, plus the ForceLogin and AllowOther flags. Constructing with a client ID stores
' the ID and immediately runs Load, which executes LoadMobileSettings and copies the row's columns
' into the private fields. Callers then read or change the fields through properties that store
' values unchecked, and Save hands every field, plus the logged-in user's RefID, to
' SaveMobileSettings as positional parameters built by LoadDBParameters.
Imports System.Data.OleDb
Imports AlmeVo

Public Class MobileSettings

#Region "Constructors"
    ''' <summary>
    ''' Leaves every field at its declared initial value, with ClientID at -1, and touches no
    ''' database; a caller must set ClientID before calling Load or Save.
    ''' </summary>
    Sub New()
    End Sub
    Sub New(cID As Integer)
        ' MyClass.New runs the parameterless constructor first, where the field initializers take
        ' effect. The client ID is assigned after that and before Load, because Load builds its
        ' query from mClientID.
        MyClass.New
        mClientID = cID
        ' Load throws when the query fails, so this constructor passes that exception on and no
        ' object is returned to the caller.
        MyClass.Load()
    End Sub

#End Region

#Region "Private Variables"
    ''' <summary>
    ''' -1 is the value until a caller or the ID constructor supplies a client; Load and Save use
    ''' whatever value is present at call time.
    ''' </summary>
    Private mClientID As Integer = -1
    Private mAllowPics As Boolean = True
    Private mNoPicDownload As Boolean = True
    Private mPicDownload As Boolean = False
    ''' <summary>
    ''' Picture and recording device types start at 1, while the V and M device types below start at
    ''' -1.
    ''' </summary>
    Private mPicDeviceType As Integer = 1
    Private mPicType As Integer = -1
    Private mPicDateLimit As Boolean = False
    Private mnudPic As Integer = 0
    Private mPicDateRange As Integer = -1
    Private mDeletePic As Boolean = False
    Private mAllowRecs As Boolean = True
    Private mNoRecDownload As Boolean = True
    Private mRecDownload As Boolean = False
    Private mRecDeviceType As Integer = 1
    Private mRecType As Integer = -1
    Private mRecDateLimit As Boolean = False
    Private mnudRec As Integer = 0
    Private mRecDateRange As Integer = -1
    Private mDeleteRec As Boolean = False
    ''' <summary>
    ''' The V and M groups have only download, device-type and date-limit fields; unlike pictures
    ''' and recordings, they have no Allow, Type or Delete flag.
    ''' </summary>
    Private mNoVDownload As Boolean = True
    Private mVDownload As Boolean = False
    Private mVDeviceType As Integer = -1
    Private mVDateLimit As Boolean = False
    Private mnudV As Integer = 0
    Private mVDateRange As Integer = -1
    Private mNoMDownload As Boolean = True
    Private mMDownload As Boolean = False
    Private mMDeviceType As Integer = -1
    Private mMDateLimit As Boolean = False
    Private mnudM As Integer = 0
    Private mMDateRange As Integer = -1
    Private mForceLogin As Boolean = False
    ''' <summary>
    ''' Starts True, and Load keeps it True when the column is null. So a result without a usable
    ''' AllowOther value never turns it off.
    ''' </summary>
    Private mAllowOther As Boolean = True

#End Region

#Region "Property Procedures"
    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property
    Public Property AllowPics As Boolean
        Get
            Return mAllowPics
        End Get
        Set(value As Boolean)
            mAllowPics = value
        End Set
    End Property
    Public Property NoPicDownload As Boolean
        Get
            Return mNoPicDownload
        End Get
        Set(value As Boolean)
            mNoPicDownload = value
        End Set
    End Property
    Public Property PicDownload As Boolean
        Get
            Return mPicDownload
        End Get
        Set(value As Boolean)
            mPicDownload = value
        End Set
    End Property
    Public Property PicDeviceType As Integer
        Get
            Return mPicDeviceType
        End Get
        Set(value As Integer)
            mPicDeviceType = value
        End Set
    End Property
    Public Property PicType As Integer
        Get
            Return mPicType
        End Get
        Set(value As Integer)
            mPicType = value
        End Set
    End Property
    Public Property PicDateLimit As Boolean
        Get
            Return mPicDateLimit
        End Get
        Set(value As Boolean)
            mPicDateLimit = value
        End Set
    End Property
    Public Property nudPic As Integer
        Get
            Return mnudPic
        End Get
        Set(value As Integer)
            mnudPic = value
        End Set
    End Property
    Public Property PicDateRange As Integer
        Get
            Return mPicDateRange
        End Get
        Set(value As Integer)
            mPicDateRange = value
        End Set
    End Property
    Public Property DeletePic As Boolean
        Get
            Return mDeletePic
        End Get
        Set(value As Boolean)
            mDeletePic = value
        End Set
    End Property
    ''' <summary>
    ''' Declared among the picture properties, but LoadDBParameters sends it near the end, after the
    ''' M group. Property order has no effect, but parameter order does.
    ''' </summary>
    Public Property ForceLogin As Boolean
        Get
            Return mForceLogin
        End Get
        Set(value As Boolean)
            mForceLogin = value
        End Set
    End Property
    Public Property AllowRecs As Boolean
        Get
            Return mAllowRecs
        End Get
        Set(value As Boolean)
            mAllowRecs = value
        End Set
    End Property
    Public Property NoRecDownload As Boolean
        Get
            Return mNoRecDownload
        End Get
        Set(value As Boolean)
            mNoRecDownload = value
        End Set
    End Property
    Public Property RecDownload As Boolean
        Get
            Return mRecDownload
        End Get
        Set(value As Boolean)
            mRecDownload = value
        End Set
    End Property
    Public Property RecDeviceType As Integer
        Get
            Return mRecDeviceType
        End Get
        Set(value As Integer)
            mRecDeviceType = value
        End Set
    End Property
    Public Property RecType As Integer
        Get
            Return mRecType
        End Get
        Set(value As Integer)
            mRecType = value
        End Set
    End Property
    Public Property RecDateLimit As Boolean
        Get
            Return mRecDateLimit
        End Get
        Set(value As Boolean)
            mRecDateLimit = value
        End Set
    End Property
    Public Property nudRec As Integer
        Get
            Return mnudRec
        End Get
        Set(value As Integer)
            mnudRec = value
        End Set
    End Property
    Public Property RecDateRange As Integer
        Get
            Return mRecDateRange
        End Get
        Set(value As Integer)
            mRecDateRange = value
        End Set
    End Property
    Public Property DeleteRec As Boolean
        Get
            Return mDeleteRec
        End Get
        Set(value As Boolean)
            mDeleteRec = value
        End Set
    End Property
    Public Property NoVDownload As Boolean
        Get
            Return mNoVDownload
        End Get
        Set(value As Boolean)
            mNoVDownload = value
        End Set
    End Property
    Public Property VDownload As Boolean
        Get
            Return mVDownload
        End Get
        Set(value As Boolean)
            mVDownload = value
        End Set
    End Property
    Public Property VDeviceType As Integer
        Get
            Return mVDeviceType
        End Get
        Set(value As Integer)
            mVDeviceType = value
        End Set
    End Property
    Public Property VDateLimit As Boolean
        Get
            Return mVDateLimit
        End Get
        Set(value As Boolean)
            mVDateLimit = value
        End Set
    End Property
    Public Property nudV As Integer
        Get
            Return mnudV
        End Get
        Set(value As Integer)
            mnudV = value
        End Set
    End Property
    Public Property VDateRange As Integer
        Get
            Return mVDateRange
        End Get
        Set(value As Integer)
            mVDateRange = value
        End Set
    End Property
    Public Property NoMDownload As Boolean
        Get
            Return mNoMDownload
        End Get
        Set(value As Boolean)
            mNoMDownload = value
        End Set
    End Property
    Public Property MDownload As Boolean
        Get
            Return mMDownload
        End Get
        Set(value As Boolean)
            mMDownload = value
        End Set
    End Property
    Public Property MDeviceType As Integer
        Get
            Return mMDeviceType
        End Get
        Set(value As Integer)
            mMDeviceType = value
        End Set
    End Property
    Public Property MDateLimit As Boolean
        Get
            Return mMDateLimit
        End Get
        Set(value As Boolean)
            mMDateLimit = value
        End Set
    End Property
    Public Property nudM As Integer
        Get
            Return mnudM
        End Get
        Set(value As Integer)
            mnudM = value
        End Set
    End Property
    Public Property MDateRange As Integer
        Get
            Return mMDateRange
        End Get
        Set(value As Integer)
            mMDateRange = value
        End Set
    End Property
    Public Property AllowOther As Boolean
        Get
            Return mAllowOther
        End Get
        Set(value As Boolean)
            mAllowOther = value
        End Set
    End Property
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Builds the argument list for SaveMobileSettings. The OleDb provider binds parameters by
    ''' position, not by name, so this order must match the procedure's parameter order exactly. A
    ''' new setting has to be inserted at its matching position, or values shift into the wrong
    ''' parameters.
    ''' </summary>
    Private Function LoadDBParameters() As OleDbParameter()
        Dim objDB As OleDbParameter()

        ' The untyped ArrayList is converted to an OleDbParameter array at the end of the method.
        Dim params As ArrayList = New ArrayList()
        ' ClientID goes first, as the value currently in the field; if it was never set, -1 is
        ' sent.
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mAllowPics, "@AllowPics", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mNoPicDownload, "@NoPicDownload", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mPicDownload, "@PicDownload", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mPicDeviceType, "@PicDeviceType", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mPicType, "@PicType", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mPicDateLimit, "@PicDateLimit", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mnudPic, "@nudPic", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mPicDateRange, "@PicDateRange", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mDeletePic, "@DeletePic", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mAllowRecs, "@AllowRecs", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mNoRecDownload, "@NoRecDownload", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mRecDownload, "@RecDownload", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mRecDeviceType, "@RecDeviceType", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mRecType, "@RecType", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mRecDateLimit, "@RecDateLimit", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mnudRec, "@nudRec", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mRecDateRange, "@RecDateRange", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mDeleteRec, "@DeleteRec", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mNoVDownload, "@NoVDownload", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mVDownload, "@VDownload", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mVDeviceType, "@VDeviceType", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mVDateLimit, "@VDateLimit", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mnudV, "@nudV", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mVDateRange, "@VDateRange", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mNoMDownload, "@NoMDownload", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mMDownload, "@MDownload", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mMDeviceType, "@MDeviceType", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mMDateLimit, "@MDateLimit", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mnudM, "@nudM", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mMDateRange, "@MDateRange", ParameterDirection.Input, 0))
        ' ForceLogin and AllowOther come after the M group, which follows the procedure's order
        ' rather than the order of the properties.
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mForceLogin, "@ForceLogin", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mAllowOther, "@AllowOther", ParameterDirection.Input, 0))
        ' EmployeeID is not a field of this object. It is read from the global current user each
        ' time Save runs, so it reflects whoever is logged in then. If gUsr is Nothing, this line
        ' throws a NullReferenceException.
        params.Add(BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@EmployeeID", ParameterDirection.Input, 0))


        ' ToArray with an element type returns an array of that type, so DirectCast succeeds; a
        ' non-OleDbParameter element would make ToArray throw InvalidCastException.
        objDB = DirectCast(params.ToArray(GetType(OleDbParameter)), OleDbParameter())

        Return objDB

    End Function

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Public so it can be called again to refresh. Doing so overwrites any unsaved changes made
    ''' through the properties with the database values.
    ''' </summary>
    Public Sub Load()
        Dim msg As String = ""
        Dim sql As String = ""
        Dim ds As New DataSet
        ' The client ID, run through iNull, is appended straight into the EXEC text as the
        ' procedure's only argument.
        sql = "EXEC LoadMobileSettings " & xNullFunctions.iNull(mClientID, 1, True)
        ' SelectFill is asked to name the table "Settings", and the loop reads
        ' ds.Tables("Settings"), so the two names must match.
        If DT.SelectFill(sql, "Settings", ds, msg) Then
            ' Each row overwrites every field. With several rows the last one wins. With no rows
            ' the fields keep their current values. If SelectFill returns False, the message in
            ' msg is thrown as an exception.
            For Each dr As DataRow In ds.Tables("Settings").Rows
                ' Every column except AllowOther is read by name without checking. A result set
                ' missing any of them makes the DataRow indexer throw ArgumentException and aborts
                ' the load partway, leaving the earlier fields already overwritten.
                mAllowPics = xNullFunctions.bNull(dr("AllowPics"), 0, True)
                mNoPicDownload = xNullFunctions.bNull(dr("NoPicDownload"), 0, True)
                mPicDownload = xNullFunctions.bNull(dr("PicDownload"), 0, True)
                ' Integer columns go through iNull and boolean columns through bNull, each with
                ' the same 0 and True arguments. The mapping of column to field is one-to-one and
                ' mirrors LoadDBParameters.
                mPicDeviceType = xNullFunctions.iNull(dr("PicDeviceType"), 0, True)
                mPicType = xNullFunctions.iNull(dr("PicType"), 0, True)
                mPicDateLimit = xNullFunctions.bNull(dr("PicDateLimit"), 0, True)
                mnudPic = xNullFunctions.iNull(dr("nudPic"), 0, True)
                mPicDateRange = xNullFunctions.iNull(dr("PicDateRange"), 0, True)
                mDeletePic = xNullFunctions.bNull(dr("DeletePic"), 0, True)
                mAllowRecs = xNullFunctions.bNull(dr("AllowRecs"), 0, True)
                mNoRecDownload = xNullFunctions.bNull(dr("NoRecDownload"), 0, True)
                mRecDownload = xNullFunctions.bNull(dr("RecDownload"), 0, True)
                mRecDeviceType = xNullFunctions.iNull(dr("RecDeviceType"), 0, True)
                mRecType = xNullFunctions.iNull(dr("RecType"), 0, True)
                mRecDateLimit = xNullFunctions.bNull(dr("RecDateLimit"), 0, True)
                mnudRec = xNullFunctions.iNull(dr("nudRec"), 0, True)
                mRecDateRange = xNullFunctions.iNull(dr("RecDateRange"), 0, True)
                mDeleteRec = xNullFunctions.bNull(dr("DeleteRec"), 0, True)
                mNoVDownload = xNullFunctions.bNull(dr("NoVDownload"), 0, True)
                mVDownload = xNullFunctions.bNull(dr("VDownload"), 0, True)
                mVDeviceType = xNullFunctions.iNull(dr("VDeviceType"), 0, True)
                mVDateLimit = xNullFunctions.bNull(dr("VDateLimit"), 0, True)
                mnudV = xNullFunctions.iNull(dr("nudV"), 0, True)
                mVDateRange = xNullFunctions.iNull(dr("VDateRange"), 0, True)
                mNoMDownload = xNullFunctions.bNull(dr("NoMDownload"), 0, True)
                mMDownload = xNullFunctions.bNull(dr("MDownload"), 0, True)
                mMDeviceType = xNullFunctions.iNull(dr("MDeviceType"), 0, True)
                mMDateLimit = xNullFunctions.bNull(dr("MDateLimit"), 0, True)
                mnudM = xNullFunctions.iNull(dr("nudM"), 0, True)
                mMDateRange = xNullFunctions.iNull(dr("MDateRange"), 0, True)
                mForceLogin = xNullFunctions.bNull(dr("ForceLogin"), 0, True)

                ' AllowOther is the only optional column. If the result lacks it, mAllowOther
                ' keeps its current value (True for a fresh object). If it is present but DBNull,
                ' the field is forced to True rather than left to bNull. For example: absent gives
                ' unchanged, DBNull gives True, and a stored False gives False.
                If dr.Table.Columns.Contains("AllowOther") Then
                    If IsDBNull(dr("AllowOther")) Then
                        mAllowOther = True
                    Else
                        mAllowOther = xNullFunctions.bNull(dr("AllowOther"), 0, True)
                    End If
                End If

            Next
        Else
            ' The text SelectFill left in msg becomes the exception message, so callers, including
            ' the ID constructor, see the database layer's error.
            Throw New Exception(msg)
        End If

    End Sub

    ''' <summary>
    ''' Returns True on success. On failure it returns False, leaves ExecuteSP's error text in eMsg
    ''' for the caller, and also shows that text in a modal message box. Because of the message box,
    ''' it is meant to run where a dialog can be displayed.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        ' Parameters are built from the field values at the moment Save is called. Nothing is
        ' reloaded afterwards, so the object does not see values the procedure may change.
        Dim params As OleDbParameter() = LoadDBParameters()
        If Not DT.ExecuteSP("SaveMobileSettings", params, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If
        ' Reached only when ExecuteSP reports success; the object's fields are unchanged by
        ' saving.
        Return True
    End Function

#End Region


End Class
