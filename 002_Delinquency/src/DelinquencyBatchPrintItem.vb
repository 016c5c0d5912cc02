' Represents one letter in a delinquency print batch. The DataRow constructor loads the letter,
' the properties let callers adjust its identifiers and flags, and Save writes it through the
' SaveDelinquencyPrintBatchItem stored procedure. Save relies on LoadDBParams to turn the current
' field values into OleDb parameters, so the properties' values at call time are what gets stored.
' DelinquencyPrintBatch sets BatchID on each item just before calling Save, which ties the item to
' the batch it has just created. The text returned by ToString is fixed when the DataRow
' constructor runs.
Imports AlmeVo
Imports LoggingService

Public Class DelinquencyBatchPrintItem

#Region "Private Members"


    Private mBatchID As Integer = 0
    Private mDelinquencyID As Integer = 0
    Private mDelinquencyActionID As Integer = 0
    Private mTemplateID As Integer = 0
    Private mClientID As Integer = 0
    Private mGroupID As Integer = 0
    Private mAsOfDate As Date
    Private mTAcctID As Integer = 0
    Private mSendToAllAddresses As Boolean = False
    Private mOverrideMailMatrix As Boolean = False
    Private mToString As String = ""
    Private mAddress As String = ""
    Private mDisplayName As String = ""
    Private mMailingType As AlmeVo.Enums.DelinquencyMailingTypes = Enums.DelinquencyMailingTypes.Unknown

    ''' <summary>
    ''' For items built this way ToString returns an empty string, because mToString is only filled
    ''' in the DataRow constructor. AsOfDate also keeps Date's default value until it is set.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' The row must contain every column named here, including ClientName, AccountNumber and
    ''' Template. Those three are used only for the display text, and a missing column makes the
    ''' DataRow indexer throw.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mBatchID = xNullFunctions.iNull(dr("BatchID"))
        mDelinquencyID = xNullFunctions.iNull(dr("DelinquencyID"))
        mDelinquencyActionID = xNullFunctions.iNull(dr("DelinquencyActionID"))
        mTemplateID = xNullFunctions.iNull(dr("TemplateID"))
        mClientID = xNullFunctions.iNull(dr("ClientID"))
        mGroupID = xNullFunctions.iNull(dr("GroupID"))
        mAsOfDate = xNullFunctions.dNull(dr("AsOfDate"))
        mTAcctID = xNullFunctions.iNull(dr("TAcctID"))
        mSendToAllAddresses = xNullFunctions.bNull(dr("SendToAllAddresses"))
        mOverrideMailMatrix = xNullFunctions.bNull(dr("OverrideMailMatrix"))
        mDisplayName = xNullFunctions.sNull(dr("DisplayName"))
        mAddress = xNullFunctions.sNull(dr("Address1"))
        ' Example: ClientName "ClientA", AccountNumber "1001", DisplayName "Home", Address1 "12
        ' Main St" and Template "Notice" give "ClientA - 1001, Home: 12 Main St - Notice". Later
        ' property changes do not rebuild this text.
        mToString = xNullFunctions.sNull(dr("ClientName")) & " - " & xNullFunctions.sNull(dr("AccountNumber")) & ", " & mDisplayName & ": " & mAddress & " - " & xNullFunctions.sNull(dr("Template"))
    End Sub
#End Region

#Region "Public Functions and Methods"


    ''' <summary>
    ''' Returns the text built at construction, so list controls that show items through ToString
    ''' display the client, account, address and template.
    ''' </summary>
    Public Overrides Function ToString() As String
        Using atLogger As AutomaticTimeLogger = New AutomaticTimeLogger("Reprint Delinquency Batch Letters")
            Return mToString

        End Using
    End Function

#End Region

#Region "Public Properties"

    Public ReadOnly Property Address() As String
        Get
            Return mAddress
        End Get
    End Property
    Public ReadOnly Property DisplayName() As String
        Get
            Return mDisplayName
        End Get
    End Property
    Public Property BatchID() As Integer
        Get
            Return mBatchID
        End Get
        Set(ByVal Value As Integer)
            mBatchID = Value
        End Set
    End Property
    Public Property DelinquencyID() As Integer
        Get
            Return mDelinquencyID
        End Get
        Set(ByVal Value As Integer)
            mDelinquencyID = Value
        End Set
    End Property
    Public Property DelinquencyActionID() As Integer
        Get
            Return mDelinquencyActionID
        End Get
        Set(ByVal Value As Integer)
            mDelinquencyActionID = Value
        End Set
    End Property
    Public Property TemplateID() As Integer
        Get
            Return mTemplateID
        End Get
        Set(ByVal Value As Integer)
            mTemplateID = Value
        End Set
    End Property
    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property
    Public Property GroupID() As Integer
        Get
            Return mGroupID
        End Get
        Set(ByVal Value As Integer)
            mGroupID = Value
        End Set
    End Property
    Public Property AsOfDate() As Date
        Get
            Return mAsOfDate
        End Get
        Set(ByVal Value As Date)
            mAsOfDate = Value
        End Set
    End Property
    Public Property TAcctID() As Integer
        Get
            Return mTAcctID
        End Get
        Set(ByVal Value As Integer)
            mTAcctID = Value
        End Set
    End Property
    Public Property SendToAllAddresses() As Boolean
        Get
            Return mSendToAllAddresses
        End Get
        Set(ByVal Value As Boolean)
            mSendToAllAddresses = Value
        End Set
    End Property

    Public Property MailingType() As AlmeVo.Enums.DelinquencyMailingTypes
        Get
            Return mMailingType
        End Get
        Set(ByVal Value As AlmeVo.Enums.DelinquencyMailingTypes)
            mMailingType = Value
        End Set
    End Property


    Public Property OverrideMailMatrix() As Boolean
        Get
            Return mOverrideMailMatrix
        End Get
        Set(ByVal Value As Boolean)
            mOverrideMailMatrix = Value
        End Set
    End Property

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Builds the twelve parameters for the save procedure from the current fields. If building
    ''' fails it returns False with the exception message in erMsg, and this call does not assign
    ''' prms.
    ''' </summary>
    Private Function LoadDBParams(ByRef erMsg As String, ByRef prms() As OleDb.OleDbParameter) As Boolean
        Using atLogger As AutomaticTimeLogger = New AutomaticTimeLogger("Reprint Delinquency Batch Letters")
            Try
                ' Keep this order. OleDb binds parameters by position rather than by name, so the
                ' list must line up with the procedure's parameter list.
                Dim al As ArrayList = New ArrayList

                al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mBatchID, "@BatchID"))
                al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mDelinquencyID, "@DelinquencyID"))
                al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mDelinquencyActionID, "@DelinquencyActionID"))
                al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mTemplateID, "@TemplateID"))
                al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID"))
                al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mGroupID, "@GroupID"))
                al.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, mAsOfDate, "@AsOfDate"))
                al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mTAcctID, "@TAcctID"))
                al.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mSendToAllAddresses, "@SendToAllAddresses"))
                al.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mOverrideMailMatrix, "@OverrideMailMatrix"))
                ' The enum is passed as its underlying integer value.
                al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mMailingType, "@MailingType"))
                ' The user ID comes from the user logged in at save time, not from the row that
                ' was loaded.
                al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID"))
                prms = al.ToArray(GetType(OleDb.OleDbParameter))
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Using
    End Function

#End Region

#Region "Database Methods"
    ''' <summary>
    ''' Returns True only when both parameter building and the stored procedure succeed, and any
    ''' failure leaves the reason in erMsg. BatchID must already be set, which
    ''' DelinquencyPrintBatch.Save does before calling this.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Using atLogger As AutomaticTimeLogger = New AutomaticTimeLogger("Reprint Delinquency Batch Letters")
            Try
                Dim prms() As OleDb.OleDbParameter = Nothing
                If Not LoadDBParams(erMsg, prms) Then Return False
                ' When ExecuteSP returns False this returns False at once, with erMsg as ExecuteSP
                ' left it. The Catch covers exceptions thrown instead.
                If Not Globals.DT.ExecuteSP("[SaveDelinquencyPrintBatchItem]", prms, erMsg) Then Return False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Using
    End Function

#End Region

End Class
