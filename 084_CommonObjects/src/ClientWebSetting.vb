' Holds a client's web settings for one user type: a set of Boolean feature switches plus two
' lists, one of documents and one of WebComm items. The DataRow constructor copies the flags and
' then fills both lists with LoadWebDocs and LoadWebComms, keyed on the client ID and user type,
' so those two values must be set before either load runs. Save first writes the flags through
' SaveClientWebSetting and takes a new setting ID from the last parameter. It then walks the
' document and comm lists, saving new or modified items, deleting items marked Deleted and
' dropping those from the lists. WebComm carries its own State, which that loop reads to choose
' between saving and deleting.
Imports AlmeVo
Imports AlmeVo.Enums.ObjectTypes
Imports AlmeVo.Enums.ObjectStates
Imports SharedObjects

Public Class ClientWebSetting
    Dim mCWSettingID As Integer
    Dim mClientID As Integer
    Dim mUserType As Integer
    ''' <summary>
    ''' Every flag starts as True, including DoNotAllowMailingAddr. A setting built with the
    ''' parameterless constructor and saved unchanged therefore turns on all switches.
    ''' </summary>
    Dim mAllowUpdateAcctInfo As Boolean = True
    Dim mDoNotAllowMailingAddr As Boolean = True
    Dim mAlerts As Boolean = True
    Dim mAccounting As Boolean = True
    Dim mACH As Boolean = True
    Dim mCompliance As Boolean = True
    Dim mMaintenance As Boolean = True
    Dim mArchitectural As Boolean = True
    Dim mInvoices As Boolean = True
    Dim mDocuments As Boolean = True
    Dim mCommunications As Boolean = True
    ''' <summary>
    ''' Both lists start empty rather than Nothing. The Docs getter treats an empty list as not yet
    ''' loaded, so the first read on an object from the parameterless constructor queries the
    ''' database.
    ''' </summary>
    Dim mDocs As New ArrayList
    Dim mComms As New ArrayList
    Dim mAllowMMEdit As Boolean = True
    Dim mNoFixedMMItems As Boolean = True
    Dim params() As System.Data.OleDb.OleDbParameter
    Public Property AllowMMEdit() As Boolean
        Get
            Return Me.mAllowMMEdit
        End Get
        Set(ByVal Value As Boolean)
            Me.mAllowMMEdit = Value
        End Set
    End Property
    Public Property NoFixedMMItems() As Boolean
        Get
            Return Me.mNoFixedMMItems
        End Get
        Set(ByVal Value As Boolean)
            Me.mNoFixedMMItems = Value
        End Set
    End Property
    Public Property CWSettingID() As Integer
        Get
            Return Me.mCWSettingID
        End Get
        Set(ByVal Value As Integer)
            Me.mCWSettingID = Value
        End Set
    End Property
    Public Property ClientID() As Integer
        Get
            Return Me.mClientID
        End Get
        Set(ByVal Value As Integer)
            Me.mClientID = Value
        End Set
    End Property
    Public Property UserType() As Integer
        Get
            Return Me.mUserType
        End Get
        Set(ByVal Value As Integer)
            Me.mUserType = Value
        End Set
    End Property
    Public Property AllowUpdateAcctInfo() As Boolean
        Get
            Return Me.mAllowUpdateAcctInfo
        End Get
        Set(ByVal Value As Boolean)
            Me.mAllowUpdateAcctInfo = Value
        End Set
    End Property
    Public Property DoNotAllowMailingAddress() As Boolean
        Get
            Return Me.mDoNotAllowMailingAddr
        End Get
        Set(ByVal Value As Boolean)
            Me.mDoNotAllowMailingAddr = Value
        End Set
    End Property
    Public Property Alerts() As Boolean
        Get
            Return Me.mAlerts
        End Get
        Set(ByVal Value As Boolean)
            Me.mAlerts = Value
        End Set
    End Property
    Public Property Accounting() As Boolean
        Get
            Return Me.mAccounting
        End Get
        Set(ByVal Value As Boolean)
            Me.mAccounting = Value
        End Set
    End Property
    Public Property ACH() As Boolean
        Get
            Return Me.mACH
        End Get
        Set(ByVal Value As Boolean)
            Me.mACH = Value
        End Set
    End Property
    Public Property Compliance() As Boolean
        Get
            Return Me.mCompliance
        End Get
        Set(ByVal Value As Boolean)
            Me.mCompliance = Value
        End Set
    End Property
    Public Property Maintenance() As Boolean
        Get
            Return Me.mMaintenance
        End Get
        Set(ByVal Value As Boolean)
            Me.mMaintenance = Value
        End Set
    End Property
    Public Property Architectural() As Boolean
        Get
            Return Me.mArchitectural
        End Get
        Set(ByVal Value As Boolean)
            Me.mArchitectural = Value
        End Set
    End Property
    Public Property Invoices() As Boolean
        Get
            Return Me.mInvoices
        End Get
        Set(ByVal Value As Boolean)
            Me.mInvoices = Value
        End Set
    End Property
    Public Property Documents() As Boolean
        Get
            Return Me.mDocuments
        End Get
        Set(ByVal Value As Boolean)
            Me.mDocuments = Value
        End Set
    End Property
    Public Property Communications() As Boolean
        Get
            Return Me.mCommunications
        End Get
        Set(ByVal Value As Boolean)
            Me.mCommunications = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter reloads whenever the list is Nothing or has no items. A client with no documents
    ''' therefore re-runs LoadWebDocs on every read, while a non-empty list given to the setter is
    ''' returned as it is.
    ''' </summary>
    Public Property Docs() As ArrayList
        Get
            If mDocs Is Nothing Then
                mDocs = New ArrayList
                LoadDocs()
            Else
                If mDocs.Count = 0 Then LoadDocs()
            End If
            Return Me.mDocs
        End Get
        Set(ByVal Value As ArrayList)
            Me.mDocs = Value
        End Set
    End Property
    ''' <summary>
    ''' Unlike Docs, this getter never loads. After the parameterless constructor it stays empty
    ''' until a list is assigned.
    ''' </summary>
    Public Property Comms() As ArrayList
        Get
            Return Me.mComms
        End Get
        Set(ByVal Value As ArrayList)
            Me.mComms = Value
        End Set
    End Property

    Sub New()

    End Sub
    ''' <summary>
    ''' Every column read here must exist in the row. AllowMMEdit and NoFixedMMItems are read only
    ''' when present, and otherwise keep their default of True.
    ''' </summary>
    Sub New(ByVal dr As DataRow)
        mCWSettingID = iNull(dr("CWSettingID"))
        mClientID = iNull(dr("ClientID"))
        mUserType = iNull(dr("UserType"))
        mAllowUpdateAcctInfo = bNull(dr("AllowUpdateAcctInfo"))
        mDoNotAllowMailingAddr = bNull(dr("DoNotAllowMailingAddr"))
        mAlerts = bNull(dr("Alerts"))
        mAccounting = bNull(dr("Accounting"))
        mACH = bNull(dr("ACH"))
        mCompliance = bNull(dr("Compliance"))
        mMaintenance = bNull(dr("Maintenance"))
        mArchitectural = bNull(dr("Architectural"))
        mInvoices = bNull(dr("Invoices"))
        mDocuments = bNull(dr("Documents"))
        mCommunications = bNull(dr("Communications"))
        If dr.Table.Columns.Contains("AllowMMEdit") Then
            mAllowMMEdit = bNull(dr("AllowMMEdit"))
        End If
        If dr.Table.Columns.Contains("NoFixedMMItems") Then
            mNoFixedMMItems = bNull(dr("NoFixedMMItems"))
        End If
        ' The lists are loaded last because both queries use mClientID and mUserType, which are
        ' copied above.
        LoadDocs()
        LoadComms()
    End Sub
    Private Function LoadDBParams() As OleDb.OleDbParameter()
        'Load params for the web settings
        Dim aryParams As ArrayList = New ArrayList(New OleDb.OleDbParameter() _
           {
                BuildParam.BuildParam(OleDb.OleDbType.Integer, mCWSettingID, "@CWSettingID"),
                BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID"),
                BuildParam.BuildParam(OleDb.OleDbType.Integer, mUserType, "@UserType"),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAllowUpdateAcctInfo, "@AllowUpdateAcctInfo"),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mDoNotAllowMailingAddr, "@DoNotAllowMailingAddr"),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAlerts, "@Alerts"),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAccounting, "@Accounting"),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mACH, "@ACH"),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCompliance, "@Compliance"),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mMaintenance, "@Maintenance"),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mArchitectural, "@Architectural"),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mInvoices, "@Invoices"),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mDocuments, "@Documents"),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCommunications, "@Communications"),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAllowMMEdit, "@AllowMMEdit"),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mNoFixedMMItems, "@NoFixedMMItems"),
                BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID"),
                BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
           })
        'load params into dbparam array
        Return aryParams.ToArray(GetType(OleDb.OleDbParameter))
    End Function
    ''' <summary>
    ''' Clears mDocs and refills it from the result table named "D". That name must match the one
    ''' passed to SelectFill and the one read in the loop below. The list must already exist; the
    ''' Docs getter creates it before calling here.
    ''' </summary>
    Private Sub LoadDocs()
        'Load web documents
        Dim ds As New DataSet
        Dim eMsg As String = ""
        mDocs.Clear()
        Dim sSQL As String = ""
        ' The two values are joined into the command text as "EXEC LoadWebDocs <client>, <user
        ' type>", separated by a comma and a space.
        sSQL = "EXEC LoadWebDocs " & xNullFunctions.iNull(mClientID, 1) & ", " & xNullFunctions.iNull(mUserType, 1)
        Globals.DT.SelectFill(sSQL, "D", ds, eMsg)
        'Loop thru datarows and create a document object for each row, then add that object to the arraylist
        For Each dr As DataRow In ds.Tables("D").Rows
            mDocs.Add(New CommonClasses.Document(dr))
        Next
    End Sub
    ''' <summary>
    ''' Works the same way as LoadDocs but reads the table named "WC" and builds a WebComm from each
    ''' row, whose State keeps its NoChange default.
    ''' </summary>
    Private Sub LoadComms()
        'Load WebComms 
        Dim ds As New DataSet
        Dim eMsg As String = ""
        mComms.Clear()
        Dim sSQL As String = ""
        sSQL = "EXEC LoadWebComms " & xNullFunctions.iNull(mClientID, 1) & ", " & xNullFunctions.iNull(mUserType, 1)
        Globals.DT.SelectFill(sSQL, "WC", ds, eMsg)
        'Loop thru datarows and create a WebComm object for each row, then add that object to the arraylist
        For Each dr As DataRow In ds.Tables("WC").Rows
            mComms.Add(New WebComm(dr))
        Next
    End Sub
    ''' <summary>
    ''' Returns False and shows a message box only when the settings call fails, in which case
    ''' neither list is touched. Results of the document and comm saves and deletes are not checked,
    ''' so True reflects only the settings call, and eMsg ends up holding whatever the last child
    ''' call left in it.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim params() As System.Data.OleDb.OleDbParameter = LoadDBParams()
        If Not Globals.DT.ExecuteSP("SaveClientWebSetting", params, eMsg) = True Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            ' The ID is taken only for a record that was not saved before. For example,
            ' CWSettingID 0 takes the @NewID value, while an existing 17 stays 17.
            If mCWSettingID <= 0 Then mCWSettingID = iNull(params(params.Length - 1).Value)
            ' Deleted items are gathered here and removed after the loop, because removing from an
            ' ArrayList inside For Each over it would break the enumeration.
            Dim aryRemoveDocs As New ArrayList
            'Save all documents
            If mDocuments And mDocs.Count > 0 Then
                For Each oDoc As CommonClasses.Document In mDocs
                    ' New and Modified documents are saved with connection parameters built from
                    ' the Globals.DT settings and gUsr. Items in any other state are left alone.
                    If oDoc.State = Enums.ObjectStates.New Or oDoc.State = Enums.ObjectStates.Modified Then
                        oDoc.Save(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr), eMsg)
                    ElseIf oDoc.State = Enums.ObjectStates.Deleted Then
                        ' The item goes on the removal list before Delete runs, so it leaves mDocs
                        ' whether or not the delete succeeds.
                        aryRemoveDocs.Add(oDoc)
                        oDoc.Delete(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr), eMsg)
                    End If
                Next
                'Remove deleted items
                For Each oDoc As CommonClasses.Document In aryRemoveDocs
                    mDocs.Remove(oDoc)
                Next
            End If
            Dim aryRemove As New ArrayList
            'Save all comms
            If mCommunications And mComms.Count > 0 Then
                For Each oWebComm As WebComm In mComms
                    If oWebComm.State = Enums.ObjectStates.New Or oWebComm.State = Enums.ObjectStates.Modified Then
                        ' Marked as viewed once saved, so a later Save skips it until it is edited again.
                        If oWebComm.Save(eMsg) Then oWebComm.State = Enums.ObjectStates.NoChange
                    ElseIf oWebComm.State = Enums.ObjectStates.Deleted Then
                        ' As with documents, a comm marked Deleted is removed from mComms
                        ' regardless of what Delete returns.
                        aryRemove.Add(oWebComm)
                        oWebComm.Delete(eMsg)
                    End If
                Next
                'Remove deleted items
                For Each w As WebComm In aryRemove
                    mComms.Remove(w)
                Next
            End If
            Return True
        End If
    End Function
End Class
''' <summary>
''' A single communication item with its own change state. The parameterless constructor marks it
''' New, while one loaded from a DataRow keeps NoChange, so ClientWebSetting.Save writes a loaded
''' item only after its State is changed.
''' </summary>
Public Class WebComm
    Dim mID As Integer
    Dim mClientID As Integer
    Dim mItemType As Enums.ObjectTypes
    Dim mLinkText As String
    Dim mSubjLine As String
    Dim mEmails As String
    Dim mDisplayOrder As Integer
    Dim mState As Enums.ObjectStates = Enums.ObjectStates.NoChange

    Public Property ID() As Integer
        Get
            Return Me.mID
        End Get
        Set(ByVal Value As Integer)
            Me.mID = Value
        End Set
    End Property
    Public Property ClientID() As Integer
        Get
            Return Me.mClientID
        End Get
        Set(ByVal Value As Integer)
            Me.mClientID = Value
        End Set
    End Property
    Public Property ItemType() As Enums.ObjectTypes
        Get
            Return Me.mItemType
        End Get
        Set(ByVal Value As Enums.ObjectTypes)
            Me.mItemType = Value
        End Set
    End Property
    Public Property LinkText() As String
        Get
            Return Me.mLinkText
        End Get
        Set(ByVal Value As String)
            Me.mLinkText = Value
        End Set
    End Property
    Public Property SubjLine() As String
        Get
            Return Me.mSubjLine
        End Get
        Set(ByVal Value As String)
            Me.mSubjLine = Value
        End Set
    End Property
    Public Property Emails() As String
        Get
            Return Me.mEmails
        End Get
        Set(ByVal Value As String)
            Me.mEmails = Value
        End Set
    End Property
    Public Property DisplayOrder() As Integer
        Get
            Return Me.mDisplayOrder
        End Get
        Set(ByVal Value As Integer)
            Me.mDisplayOrder = Value
        End Set
    End Property
    Public Property State() As Enums.ObjectStates
        Get
            Return Me.mState
        End Get
        Set(ByVal Value As Enums.ObjectStates)
            Me.mState = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the link text, which is Nothing on an item built with the parameterless constructor
    ''' until LinkText is set.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.mLinkText
    End Function
    Sub New()
        MyBase.New()
        Me.mState = Enums.ObjectStates.New
    End Sub
    Sub New(ByVal dr As DataRow)
        MyBase.New()
        Me.mID = iNull(dr("WebCommID"))
        Me.mClientID = iNull(dr("ClientID"))
        ' The ItemType column is read as an integer and stored as the ObjectTypes enum.
        Me.mItemType = iNull(dr("ItemType"))
        Me.mLinkText = sNull(dr("LinkText"))
        Me.mSubjLine = sNull(dr("SubjectLine"))
        Me.mEmails = sNull(dr("Emails"))
        Me.mDisplayOrder = iNull(dr("DisplayOrder"))
    End Sub
    Private Function LoadDBParams(ByVal bAll As Boolean) As OleDb.OleDbParameter()
        Dim aryList As New ArrayList
        If bAll Then
            aryList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.mID, "@WebCommID"))
            aryList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.mClientID, "@ClientID"))
            aryList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.mItemType, "@ItemType"))
            aryList.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, Me.mLinkText, "@LinkText"))
            aryList.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, Me.mSubjLine, "@SubjectLine"))
            aryList.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, Me.mEmails, "@Emails"))
            aryList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.mDisplayOrder, "@DisplayOrder"))
            aryList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID"))
            aryList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Else  'Save display order only
            aryList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.mID, "@WebCommID"))
            aryList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mDisplayOrder, "@DisplayOrder"))
        End If
        Return aryList.ToArray(GetType(OleDb.OleDbParameter))
    End Function
    Public Overloads Function Save(ByRef eMsg As String) As Boolean
        Dim params() As OleDb.OleDbParameter = LoadDBParams(True)
        If Not Globals.DT.ExecuteSP("SaveWebComm", params, eMsg) = True Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            ' For example, a new item with mID 0 takes the @NewID value, while an existing ID is
            ' kept.
            If Me.mID <= 0 Then Me.mID = iNull(params(params.Length - 1).Value)
            Return True
        End If
    End Function
    Public Function SaveDisplayOrder(ByRef eMsg As String) As Boolean
        Dim params() As OleDb.OleDbParameter = LoadDBParams(False)
        If Not Globals.DT.ExecuteSP("SaveWebCommDO", params, eMsg) = True Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            If Me.mID <= 0 Then Me.mID = iNull(params(params.Length - 1).Value)
            Return True
        End If
    End Function
    ''' <summary>
    ''' Builds a DeleteObject command from the item type, this item's ID and gUsr.RefID, then
    ''' returns the ExecuteSQL result. Unlike Save, a failure here shows no message box and is
    ''' reported only through eMsg.
    ''' </summary>
    Public Overloads Function Delete(ByRef eMsg As String) As Boolean
        Dim sSQL As String = ""
        sSQL = "EXEC DeleteObject " & xNullFunctions.iNull(mItemType, 1) & ", " & xNullFunctions.iNull(Me.mID, 1) & ", " & xNullFunctions.iNull(gUsr.RefID, 1)
        If Not Globals.DT.ExecuteSQL(sSQL, eMsg) Then
            Return False
        Else
            Return True
        End If
    End Function
End Class
