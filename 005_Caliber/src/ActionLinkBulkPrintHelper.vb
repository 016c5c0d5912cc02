''' <summary>
''' Collects printed-document IDs for one action and saves each one as a link row through a stored
''' procedure. Callers set the item type, action ID and date through a constructor or the
''' properties, add IDs to DocList, and then call Save, which reads these fields at the moment it
''' runs. Failures appear as a message box, not as a return value.
''' </summary>
Public Class ActionLinkBulkPrintHelper
    Private mItemID As Integer = 0
    Private mItemType As AlmeVo.Enums.ObjectTypes = AlmeVo.Enums.ObjectTypes.ACCT
    Private mActionID As Integer = 0
    ''' <summary>
    ''' This date is used when the parameterless constructor is called and ActionDate is never set.
    ''' </summary>
    Private mActionDate As Date = #1/1/2000#
    ''' <summary>
    ''' Starts empty; the setter may replace it with another list or with Nothing, and Save allows
    ''' for both.
    ''' </summary>
    Private mDocList As New ArrayList

    Public Property ItemID() As Integer
        Get
            Return mItemID
        End Get
        Set(ByVal Value As Integer)
            mItemID = Value
        End Set
    End Property

    Public Property ItemType() As AlmeVo.Enums.ObjectTypes
        Get
            Return mItemType
        End Get
        Set(ByVal Value As AlmeVo.Enums.ObjectTypes)
            mItemType = Value
        End Set
    End Property

    Public Property ActionID() As Integer
        Get
            Return mActionID
        End Get
        Set(ByVal Value As Integer)
            mActionID = Value
        End Set
    End Property

    Public Property ActionDate() As Date
        Get
            Return mActionDate
        End Get
        Set(ByVal Value As Date)
            mActionDate = Value
        End Set
    End Property

    Public Property DocList() As ArrayList
        Get
            Return mDocList
        End Get
        Set(ByVal Value As ArrayList)
            mDocList = Value
        End Set
    End Property

    Public Sub New()

    End Sub

    Public Sub New(ByVal iItemID As Integer, ByVal iItemType As AlmeVo.Enums.ObjectTypes, ByVal iActionID As Integer, ByVal dActionDate As Date)
        mItemID = iItemID
        mItemType = iItemType
        mActionID = iActionID
        mActionDate = dActionDate
    End Sub

    ''' <summary>
    ''' The first ID is added without any check; Save later skips it if it is zero or less.
    ''' </summary>
    Public Sub New(ByVal iItemID As Integer, ByVal iItemType As AlmeVo.Enums.ObjectTypes, ByVal iActionID As Integer, ByVal dActionDate As Date, ByVal iFirstpDocID As Integer)
        mItemID = iItemID
        mItemType = iItemType
        mActionID = iActionID
        mActionDate = dActionDate
        mDocList.Add(iFirstpDocID)
    End Sub

    ''' <summary>
    ''' Each positive ID becomes one [SaveActionPDocLink] call with RefType from ItemType, RefID
    ''' from ActionID, the action date, the ID and the current user's RefID. A failure shows the
    ''' error and leaves the loop, so later IDs are not tried and nothing here undoes earlier calls.
    ''' For example, with {5, 0, 9} where 9 fails, 5 is saved, 0 is skipped, and then the box
    ''' appears.
    ''' </summary>
    Public Sub Save()

        If Not mDocList Is Nothing Then
            Dim sErMsg As String = ""
            For Each DocID As Integer In mDocList
                If DocID > 0 Then
                    Dim saveParams As New ArrayList
                    saveParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mItemType, "@RefType", ParameterDirection.Input, 0))
                    saveParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mActionID, "@RefID", ParameterDirection.Input, 0))
                    saveParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mActionDate, "@ActionDate", ParameterDirection.Input, 0))
                    saveParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, DocID, "@PDocID", ParameterDirection.Input, 0))
                    saveParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
                    ' ToArray with the element type yields an array that CType can cast to
                    ' OleDbParameter() for ExecuteSP.
                    If Not Globals.DT.ExecuteSP("[SaveActionPDocLink]", CType(saveParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), sErMsg) Then
                        MsgBox(sErMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                End If
            Next DocID
        End If
    End Sub
End Class
