' Holds one client's payment workflow settings: which workflow stages are switched on, the
' companion Comp flags, the approval count for each approval level, and the AP automation options
' with their date choices. An instance starts from the field defaults through the empty
' constructor, or from a DataRow, where the core columns are required and later columns are read
' only when the row's table has them. Save turns the fields into an ordered OleDb parameter array
' through LoadDBParameters and runs SavePaymentWorkflowDefinition. On success it copies the
' procedure's output id into WorkflowID when the object had none.
Imports AlmeVo
Imports SharedObjects
''' <summary>
''' Plain settings object: every public property reads and writes its backing field directly, with
''' no validation. BoardAdvOptions is the only property whose getter creates an object.
''' </summary>
Public Class PaymentWorkflowDefinition

#Region "Member Variables"

    Private mWorkflowID As Integer
    Private mClientID As Integer
    ''' <summary>
    ''' The stage flags from Received through Rejected default to True, so a definition built with
    ''' the empty constructor has every stage switched on. AllowBoardApprovedOverride is the
    ''' exception among them and defaults to False.
    ''' </summary>
    Private mReceived As Boolean = True
    Private mValidated As Boolean = True
    Private mOnHold As Boolean = True
    Private mPostedToGL As Boolean = True
    Private mAPApproved As Boolean = True
    Private mMgrApproved As Boolean = True
    Private mBoardApproved As Boolean = True
    Private mAllowBoardApprovedOverride As Boolean = False
    Private mReadyToPay As Boolean = True
    Private mRejected As Boolean = True
    ''' <summary>
    ''' The Comp flags all default to False. Only the DataRow constructor or a caller's setter turns
    ''' them on.
    ''' </summary>
    Private mValidatedComp As Boolean = False
    Private mPostedToGLComp As Boolean = False
    Private mAutoPostToGL As Boolean = False
    Private mAPApprovedComp As Boolean = False
    Private mMgrApprovedComp As Boolean = False
    Private mBoardApprovedComp As Boolean = False
    Private mReadyToPayComp As Boolean = False
    ''' <summary>
    ''' Approval counts default to 1 per level. The DataRow constructor always overwrites them from
    ''' required columns.
    ''' </summary>
    Private mAPApprovedNum As Integer = 1
    Private mMgrApprovedNum As Integer = 1
    Private mBoardApprovedNum As Integer = 1
    Private mAutoCheck As Boolean = True
    ''' <summary>
    ''' These three have no initial value, so they stay 0 unless the row has the matching optional
    ''' column or a caller sets them. LoadDBParameters does not send them, so Save does not pass
    ''' them to the procedure.
    ''' </summary>
    Private mAPApprovals As Integer
    Private mMgrApprovals As Integer
    Private mBoardApprovals As Integer
    ''' <summary>
    ''' Stays Nothing until the DataRow constructor finds a positive ID or the BoardAdvOptions
    ''' getter is first read.
    ''' </summary>
    Private mBoardAdvOptions As BoardAdvancedOptions

    ''' <summary>
    ''' Defaults to True. A row without a RefundsToReadyToPay column leaves it True.
    ''' </summary>
    Private mRefundsToReadyToPay As Boolean = True

    Private mAPAutomation_EnableOverrideMS As Boolean = False
    Private mAPAutomation_EnablePostToGL As Boolean = False
    ''' <summary>
    ''' The three AP automation date fields start at Enums.APAutomationDate.Disabled. Each enable
    ''' flag beside them starts at False.
    ''' </summary>
    Private mAPAutomation_PostToGLDate As Enums.APAutomationDate = Enums.APAutomationDate.Disabled
    Private mAPAutomation_EnableAPApproval As Boolean = False
    Private mAPAutomation_APApprovalDate As Enums.APAutomationDate = Enums.APAutomationDate.Disabled
    Private mAPAutomation_EnableManagerApproval As Boolean = False
    Private mAPAutomation_ManagerApprovalDate As Enums.APAutomationDate = Enums.APAutomationDate.Disabled

#End Region


#Region "Public Properties"

    Public Property RefundsToReadyToPay As Boolean
        Get
            Return mRefundsToReadyToPay
        End Get
        Set(ByVal value As Boolean)
            mRefundsToReadyToPay = value
        End Set
    End Property
    Public Property APApprovals As Integer
        Get
            Return mAPApprovals
        End Get
        Set(ByVal value As Integer)
            mAPApprovals = value
        End Set
    End Property

    Public Property MgrApprovals As Integer
        Get
            Return mMgrApprovals
        End Get
        Set(ByVal value As Integer)
            mMgrApprovals = value
        End Set
    End Property

    Public Property BoardApprovals As Integer
        Get
            Return mBoardApprovals
        End Get
        Set(ByVal value As Integer)
            mBoardApprovals = value
        End Set
    End Property

    ''' <summary>
    ''' Lazy getter: if no options were loaded from the row, the first read stores a new empty
    ''' BoardAdvancedOptions. Later reads then return that same instance, so changes made through it
    ''' are kept on this object. Setting Nothing makes the next read create a fresh one.
    ''' </summary>
    Public Property BoardAdvOptions As BoardAdvancedOptions
        Get
            If mBoardAdvOptions Is Nothing Then
                mBoardAdvOptions = New BoardAdvancedOptions
            End If
            Return mBoardAdvOptions
        End Get
        Set(ByVal value As BoardAdvancedOptions)
            mBoardAdvOptions = value
        End Set
    End Property

    Public Property WorkflowID As Integer
        Get
            Return mWorkflowID
        End Get
        Set(ByVal value As Integer)
            mWorkflowID = value
        End Set
    End Property

    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property

    Public Property Received As Boolean
        Get
            Return mReceived
        End Get
        Set(ByVal value As Boolean)
            mReceived = value
        End Set
    End Property

    Public Property Validated As Boolean
        Get
            Return mValidated
        End Get
        Set(ByVal value As Boolean)
            mValidated = value
        End Set
    End Property

    Public Property OnHold As Boolean
        Get
            Return mOnHold
        End Get
        Set(ByVal value As Boolean)
            mOnHold = value
        End Set
    End Property

    Public Property PostedToGL As Boolean
        Get
            Return mPostedToGL
        End Get
        Set(ByVal value As Boolean)
            mPostedToGL = value
        End Set
    End Property

    ''' <summary>
    ''' The public name differs from its backing field and column: this property is stored in
    ''' mAutoPostToGL. The row column and the procedure parameter are both named AutoPostToGL.
    ''' </summary>
    Public Property AutoCheckPostToGL As Boolean
        Get
            Return mAutoPostToGL
        End Get
        Set(value As Boolean)
            mAutoPostToGL = value
        End Set
    End Property

    Public Property APApproved As Boolean
        Get
            Return mAPApproved
        End Get
        Set(ByVal value As Boolean)
            mAPApproved = value
        End Set
    End Property

    Public Property MgrApproved As Boolean
        Get
            Return mMgrApproved
        End Get
        Set(ByVal value As Boolean)
            mMgrApproved = value
        End Set
    End Property

    Public Property BoardApproved As Boolean
        Get
            Return mBoardApproved
        End Get
        Set(ByVal value As Boolean)
            mBoardApproved = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to False, unlike the other stage flags. It is loaded only when the row has the
    ''' column, but it is always sent on Save.
    ''' </summary>
    Public Property AllowBoardApprovedOverride As Boolean
        Get
            Return mAllowBoardApprovedOverride
        End Get
        Set(ByVal value As Boolean)
            mAllowBoardApprovedOverride = value
        End Set
    End Property

    Public Property ReadyToPay As Boolean
        Get
            Return mReadyToPay
        End Get
        Set(ByVal value As Boolean)
            mReadyToPay = value
        End Set
    End Property

    Public Property Rejected As Boolean
        Get
            Return mRejected
        End Get
        Set(ByVal value As Boolean)
            mRejected = value
        End Set
    End Property

    Public Property ValidatedComp As Boolean
        Get
            Return mValidatedComp
        End Get
        Set(ByVal value As Boolean)
            mValidatedComp = value
        End Set
    End Property

    Public Property PostedToGLComp As Boolean
        Get
            Return mPostedToGLComp
        End Get
        Set(ByVal value As Boolean)
            mPostedToGLComp = value
        End Set
    End Property

    Public Property APApprovedComp As Boolean
        Get
            Return mAPApprovedComp
        End Get
        Set(ByVal value As Boolean)
            mAPApprovedComp = value
        End Set
    End Property

    Public Property MgrApprovedComp As Boolean
        Get
            Return mMgrApprovedComp
        End Get
        Set(ByVal value As Boolean)
            mMgrApprovedComp = value
        End Set
    End Property

    Public Property BoardApprovedComp As Boolean
        Get
            Return mBoardApprovedComp
        End Get
        Set(ByVal value As Boolean)
            mBoardApprovedComp = value
        End Set
    End Property
    Public Property ReadyToPayComp As Boolean
        Get
            Return mReadyToPayComp
        End Get
        Set(ByVal value As Boolean)
            mReadyToPayComp = value
        End Set
    End Property

    Public Property APApprovedNum As Integer
        Get
            Return mAPApprovedNum
        End Get
        Set(ByVal value As Integer)
            mAPApprovedNum = value
        End Set
    End Property

    Public Property MgrApprovedNum As Integer
        Get
            Return mMgrApprovedNum
        End Get
        Set(ByVal value As Integer)
            mMgrApprovedNum = value
        End Set
    End Property
    Public Property BoardApprovedNum As Integer
        Get
            Return mBoardApprovedNum
        End Get
        Set(ByVal value As Integer)
            mBoardApprovedNum = value
        End Set
    End Property
    Public Property AutoCheck As Boolean
        Get
            Return mAutoCheck
        End Get
        Set(ByVal value As Boolean)
            mAutoCheck = value
        End Set
    End Property

    Public Property APAutomation_EnableOverrideMS As Boolean
        Get
            Return mAPAutomation_EnableOverrideMS
        End Get
        Set(ByVal value As Boolean)
            mAPAutomation_EnableOverrideMS = value
        End Set
    End Property

    Public Property APAutomation_EnablePostToGL As Boolean
        Get
            Return mAPAutomation_EnablePostToGL
        End Get
        Set(ByVal value As Boolean)
            mAPAutomation_EnablePostToGL = value
        End Set
    End Property
    Public Property APAutomation_PostToGLDate As Enums.APAutomationDate
        Get
            Return mAPAutomation_PostToGLDate
        End Get
        Set(ByVal value As Enums.APAutomationDate)
            mAPAutomation_PostToGLDate = value
        End Set
    End Property

    Public Property APAutomation_EnableAPApproval As Boolean
        Get
            Return mAPAutomation_EnableAPApproval
        End Get
        Set(ByVal value As Boolean)
            mAPAutomation_EnableAPApproval = value
        End Set
    End Property

    Public Property APAutomation_APApprovalDate As Enums.APAutomationDate
        Get
            Return mAPAutomation_APApprovalDate
        End Get
        Set(ByVal value As Enums.APAutomationDate)
            mAPAutomation_APApprovalDate = value
        End Set
    End Property

    Public Property APAutomation_EnableManagerApproval As Boolean
        Get
            Return mAPAutomation_EnableManagerApproval
        End Get
        Set(ByVal value As Boolean)
            mAPAutomation_EnableManagerApproval = value
        End Set
    End Property

    Public Property APAutomation_ManagerApprovalDate As Enums.APAutomationDate
        Get
            Return mAPAutomation_ManagerApprovalDate
        End Get
        Set(ByVal value As Enums.APAutomationDate)
            mAPAutomation_ManagerApprovalDate = value
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves every field at its declared default, for a definition that has not been saved yet.
    ''' WorkflowID is 0, so the first Save takes the id returned by the procedure.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Loads a definition from one data row in two groups. The columns from WorkflowID through
    ''' AutoCheck are read unconditionally. Because DataRow.Item throws when the table lacks the
    ''' named column, the row must contain all of them.
    ''' </summary>
    Public Sub New(dr As DataRow)
        ' Every read goes through xNullFunctions.iNull or bNull with 0 as the second argument and
        ' True as the third. This is done the same way for each column.
        mWorkflowID = xNullFunctions.iNull(dr.Item("WorkflowID"), 0, True)
        mClientID = xNullFunctions.iNull(dr.Item("ClientID"), 0, True)
        ' Reading these flags here replaces the True and False field defaults with whatever the
        ' row holds.
        mReceived = xNullFunctions.bNull(dr.Item("Received"), 0, True)
        mValidated = xNullFunctions.bNull(dr.Item("Validated"), 0, True)
        mOnHold = xNullFunctions.bNull(dr.Item("OnHold"), 0, True)
        mPostedToGL = xNullFunctions.bNull(dr.Item("PostedToGL"), 0, True)
        mAPApproved = xNullFunctions.bNull(dr.Item("APApproved"), 0, True)
        mMgrApproved = xNullFunctions.bNull(dr.Item("MgrApproved"), 0, True)
        mBoardApproved = xNullFunctions.bNull(dr.Item("BoardApproved"), 0, True)
        mReadyToPay = xNullFunctions.bNull(dr.Item("ReadyToPay"), 0, True)
        mRejected = xNullFunctions.bNull(dr.Item("Rejected"), 0, True)
        mValidatedComp = xNullFunctions.bNull(dr.Item("ValidatedComp"), 0, True)
        mPostedToGLComp = xNullFunctions.bNull(dr.Item("PostedToGLComp"), 0, True)
        mAutoPostToGL = xNullFunctions.bNull(dr.Item("AutoPostToGL"), 0, True)
        mAPApprovedComp = xNullFunctions.bNull(dr.Item("APApprovedComp"), 0, True)
        mMgrApprovedComp = xNullFunctions.bNull(dr.Item("MgrApprovedComp"), 0, True)
        mBoardApprovedComp = xNullFunctions.bNull(dr.Item("BoardApprovedComp"), 0, True)
        mReadyToPayComp = xNullFunctions.bNull(dr.Item("ReadyToPayComp"), 0, True)
        mAPApprovedNum = xNullFunctions.iNull(dr.Item("APApprovedNum"), 0, True)
        mMgrApprovedNum = xNullFunctions.iNull(dr.Item("MgrApprovedNum"), 0, True)
        mBoardApprovedNum = xNullFunctions.iNull(dr.Item("BoardApprovedNum"), 0, True)
        mAutoCheck = xNullFunctions.bNull(dr.Item("AutoCheck"), 0, True)
        ' Each column from here on is optional. The Contains check skips any column the source
        ' table lacks, and the field then keeps its declared default. For example, a row without
        ' AllowBoardApprovedOverride leaves that flag False, and a row without APApprovals leaves
        ' that count 0.
        If dr.Table.Columns.Contains("AllowBoardApprovedOverride") Then
            mAllowBoardApprovedOverride = xNullFunctions.bNull(dr.Item("AllowBoardApprovedOverride"), 0, True)
        End If
        If dr.Table.Columns.Contains("APApprovals") Then
            mAPApprovals = xNullFunctions.iNull(dr.Item("APApprovals"), 0, True)
        End If
        If dr.Table.Columns.Contains("MgrApprovals") Then
            mMgrApprovals = xNullFunctions.iNull(dr.Item("MgrApprovals"), 0, True)
        End If
        If dr.Table.Columns.Contains("BoardApprovals") Then
            mBoardApprovals = xNullFunctions.iNull(dr.Item("BoardApprovals"), 0, True)
        End If
        If dr.Table.Columns.Contains("ID") Then
            ' Board advanced options come from the same row, but only when it carries a positive
            ' ID. With ID 0 or no ID column, mBoardAdvOptions stays Nothing and the property
            ' getter supplies an empty instance later.
            If xNullFunctions.iNull(dr.Item("ID"), 0, True) > 0 Then
                mBoardAdvOptions = New BoardAdvancedOptions(dr)
            End If
        End If

        If dr.Table.Columns.Contains("RefundsToReadyToPay") Then
            ' iNull yields an Integer that Visual Basic converts to the Boolean field: 0 becomes
            ' False and any nonzero value becomes True. For example, 1 or -1 in the row both give
            ' True.
            mRefundsToReadyToPay = xNullFunctions.iNull(dr.Item("RefundsToReadyToPay"), 0, True)
        End If

        'APAutomation
        If dr.Table.Columns.Contains("APAutomationEnableOverrideMS") Then
            ' The AP automation columns repeat the optional pattern. The enable flags go through
            ' bNull.
            mAPAutomation_EnableOverrideMS = xNullFunctions.bNull(dr.Item("APAutomationEnableOverrideMS"), 0, True)
        End If
        If dr.Table.Columns.Contains("APAutomationEnablePostToGL") Then
            mAPAutomation_EnablePostToGL = xNullFunctions.bNull(dr.Item("APAutomationEnablePostToGL"), 0, True)
        End If
        If dr.Table.Columns.Contains("APAutomationPostToGLDate") Then
            ' The date settings are read as integers and converted to Enums.APAutomationDate. A
            ' missing column leaves the field at Disabled.
            mAPAutomation_PostToGLDate = xNullFunctions.iNull(dr.Item("APAutomationPostToGLDate"), 0, True)
        End If
        If dr.Table.Columns.Contains("APAutomationEnableAPApproval") Then
            mAPAutomation_EnableAPApproval = xNullFunctions.bNull(dr.Item("APAutomationEnableAPApproval"), 0, True)
        End If
        If dr.Table.Columns.Contains("APAutomationAPApprovalDate") Then
            mAPAutomation_APApprovalDate = xNullFunctions.iNull(dr.Item("APAutomationAPApprovalDate"), 0, True)
        End If
        If dr.Table.Columns.Contains("APAutomationEnableManagerApproval") Then
            mAPAutomation_EnableManagerApproval = xNullFunctions.bNull(dr.Item("APAutomationEnableManagerApproval"), 0, True)
        End If
        If dr.Table.Columns.Contains("APAutomationManagerApprovalDate") Then
            mAPAutomation_ManagerApprovalDate = xNullFunctions.iNull(dr.Item("APAutomationManagerApprovalDate"), 0, True)
        End If
    End Sub

    Private Function LoadDBParameters() As OleDb.OleDbParameter()
        Dim ap As New ArrayList
        ' WorkflowID is sent as-is. A new definition sends 0, and a loaded one sends its existing
        ' id.
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mWorkflowID, "@WorkflowID", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mReceived, "@Received", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mValidated, "@Validated", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mOnHold, "@OnHold", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mPostedToGL, "@PostedToGL", ParameterDirection.Input, 0))
        ' This is the AutoCheckPostToGL property's value, sent under the AutoPostToGL name.
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAutoPostToGL, "@AutoPostToGL", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAPApproved, "@APApproved", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mMgrApproved, "@MgrApproved", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mBoardApproved, "@BoardApproved", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAllowBoardApprovedOverride, "@AllowBoardApprovedOverride", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mReadyToPay, "@ReadyToPay", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mRejected, "@Rejected", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mValidatedComp, "@ValidatedComp", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mPostedToGLComp, "@PostedToGLComp", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAPApprovedComp, "@APApprovedComp", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mMgrApprovedComp, "@MgrApprovedComp", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mBoardApprovedComp, "@BoardApprovedComp", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mReadyToPayComp, "@ReadyToPayComp", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mAPApprovedNum, "@APApprovedNum", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mMgrApprovedNum, "@MgrApprovedNum", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mBoardApprovedNum, "@BoardApprovedNum", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAutoCheck, "@AutoCheck", ParameterDirection.Input, 0))

        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mRefundsToReadyToPay, "@RefundsToReadyToPay", ParameterDirection.Input, 0))

        'APAutomation
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAPAutomation_EnableOverrideMS, "@APAutomationEnableOverrideMS", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAPAutomation_EnablePostToGL, "@APAutomationEnablePostToGL", ParameterDirection.Input, 0))
        ' The enum fields are passed as OleDb Integer parameters, which keeps them in the same
        ' numeric form that the constructor reads back with iNull.
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mAPAutomation_PostToGLDate, "@APAutomationPostToGLDate", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAPAutomation_EnableAPApproval, "@APAutomationEnableAPApproval", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mAPAutomation_APApprovalDate, "@APAutomationAPApprovalDate", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAPAutomation_EnableManagerApproval, "@APAutomationEnableManagerApproval", ParameterDirection.Input, 0))
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mAPAutomation_ManagerApprovalDate, "@APAutomationManagerApprovalDate", ParameterDirection.Input, 0))

        ' The current user's RefID comes from Globals.gUsr rather than from this object.
        ' Globals.gUsr must therefore be set before Save runs.
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
        ' Output slot for the id produced by the procedure. As entry 33 of 33, it sits at index
        ' 32, which is the ap.Length - 1 that Save reads.
        ap.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
        ' ToArray with the element type yields an array that Visual Basic converts to
        ' OleDbParameter(). Save keeps that same array to read the output value back after
        ' execution.
        Return ap.ToArray(GetType(OleDb.OleDbParameter))
    End Function

    ''' <summary>
    ''' Returns True when the procedure ran. On failure it shows eMsg in an exclamation message box
    ''' and returns False. Because eMsg is ByRef, the caller also receives the error text that
    ''' ExecuteSP wrote into it.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim ap() As OleDb.OleDbParameter = LoadDBParameters()
        ' The parameter array is passed to ExecuteSP and kept in ap, so @NewID's output value can
        ' be read from the same objects afterward.
        If Not Globals.DT.ExecuteSP("SavePaymentWorkflowDefinition", ap, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            ' Only an unsaved definition (WorkflowID 0 or below) takes the returned id. One that
            ' already has an id keeps it whatever the output parameter holds.
            If mWorkflowID <= 0 Then
                ' Reads the last parameter, @NewID. For example, a new definition with WorkflowID
                ' 0 whose procedure sets @NewID to 57 ends with WorkflowID 57, so a later Save
                ' sends 57 instead of 0.
                mWorkflowID = xNullFunctions.iNull(ap(ap.Length - 1).Value, 0, True)
            End If
            Return True
        End If
    End Function
#End Region
End Class
