' Represents a knowledge base item that belongs to a category by KBCatID. It loads from a DataRow,
' saves through the SaveKBItem stored procedure and deletes only when its usage count is zero. An
' item may carry an override of its required action, read from an optional OVRRequiredAction
' column, and RequiredActionDisplayText chooses between the override and the base text. Save feeds
' a newly issued ID back into KBItemID, which Delete then uses both for the usage query and for
' the DeleteObject command.
Imports Common_Objects.Globals

Public Class KBItem
    Private mKBItemID As Integer

    Private mKBItemType As KBItemTypes

    Private mKBCatID As Integer
    Private mItemName As String = ""
    Private mRequiredAction As String = ""
    Private mScore As Integer
    Private mQuickPicker As Boolean

    Private mViolationType As KBItemViolationTypes
    Private mInactive As Boolean = False

    ''' <summary>
    ''' Starts empty so RequiredActionDisplayText falls back to RequiredAction. It is filled only
    ''' from the OVRRequiredAction column and is not among the parameters Save sends.
    ''' </summary>
    Private mOverrideRequiredAction As String = ""

    Public Property KBItemID() As Integer
        Get
            Return mKBItemID
        End Get
        Set(ByVal Value As Integer)
            mKBItemID = Value
        End Set
    End Property

    Public Property KBItemType() As KBItemTypes
        Get
            Return mKBItemType
        End Get
        Set(ByVal Value As KBItemTypes)
            mKBItemType = Value
        End Set
    End Property

    Public Property KBCatID() As Integer
        Get
            Return mKBCatID
        End Get
        Set(ByVal Value As Integer)
            mKBCatID = Value
        End Set
    End Property

    Public Property ItemName() As String
        Get
            Return mItemName
        End Get
        Set(ByVal Value As String)
            mItemName = Value
        End Set
    End Property
    Public Property OverrideRequiredAction() As String
        Get
            Return mOverrideRequiredAction
        End Get
        Set(ByVal Value As String)
            mOverrideRequiredAction = Value
        End Set
    End Property
    Public Property RequiredAction() As String
        Get
            Return mRequiredAction
        End Get
        Set(ByVal Value As String)
            mRequiredAction = Value
        End Set
    End Property
    ''' <summary>
    ''' Whitespace counts as empty: an override of "   " shows RequiredAction, while an override of
    ''' "Replace seal" is shown instead of it. The getter calls Trim on the field, so it relies on
    ''' the field never being Nothing.
    ''' </summary>
    Public ReadOnly Property RequiredActionDisplayText() As String
        Get
            If mOverrideRequiredAction.Trim = "" Then
                Return RequiredAction
            Else
                Return OverrideRequiredAction
            End If
        End Get
    End Property
    Public Property Score() As Integer
        Get
            Return mScore
        End Get
        Set(ByVal Value As Integer)
            mScore = Value
        End Set
    End Property

    Public Property QuickPicker() As Boolean
        Get
            Return mQuickPicker
        End Get
        Set(ByVal Value As Boolean)
            mQuickPicker = Value
        End Set
    End Property

    Public Property ViolationType() As KBItemViolationTypes
        Get
            Return mViolationType
        End Get
        Set(ByVal Value As KBItemViolationTypes)
            mViolationType = Value
        End Set
    End Property

    Public Property Inactive() As Boolean
        Get
            Return mInactive
        End Get
        Set(ByVal Value As Boolean)
            mInactive = Value
        End Set
    End Property

    ''' <summary>
    ''' Makes the object display as its item name wherever it is converted to text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return ItemName
    End Function

    Public Sub New()

    End Sub

    ''' <summary>
    ''' KBItemID through ViolationType must be columns of dr.Table. OVRRequiredAction and Inactive
    ''' are optional and keep their defaults when missing.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mKBItemID = AlmeVo.xNullFunctions.iNull(dr.Item("KBItemID"))
        ' Integer columns are assigned directly into the enum fields here and below, relying on
        ' implicit conversion.
        mKBItemType = AlmeVo.xNullFunctions.iNull(dr.Item("KBItemType"))
        mKBCatID = AlmeVo.xNullFunctions.iNull(dr.Item("KBCatID"))
        mItemName = AlmeVo.xNullFunctions.sNull(dr.Item("ItemName"))
        mRequiredAction = AlmeVo.xNullFunctions.sNull(dr.Item("RequiredAction"))
        mScore = AlmeVo.xNullFunctions.iNull(dr.Item("Score"))
        mQuickPicker = AlmeVo.xNullFunctions.bNull(dr.Item("QuickPicker"))
        mViolationType = AlmeVo.xNullFunctions.iNull(dr.Item("ViolationType"))

        If dr.Table.Columns.Contains("OVRRequiredAction") Then mOverrideRequiredAction = AlmeVo.xNullFunctions.sNull(dr.Item("OVRRequiredAction"))

        If dr.Table.Columns.Contains("Inactive") Then mInactive = AlmeVo.xNullFunctions.bNull(dr.Item("Inactive"))
    End Sub

    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Dim arParams As New ArrayList

        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mKBItemID, "@KBItemID", ParameterDirection.Input))
        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mKBItemType, "@KBItemType", ParameterDirection.Input))
        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mKBCatID, "@KBCatID", ParameterDirection.Input))
        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mItemName, "@ItemName", ParameterDirection.Input, 510))
        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mRequiredAction, "@RequiredAction", ParameterDirection.Input))
        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mScore, "@Score", ParameterDirection.Input))
        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mQuickPicker, "@QuickPicker", ParameterDirection.Input))
        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mViolationType, "@ViolationType", ParameterDirection.Input))
        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mInactive, "@Inactive", ParameterDirection.Input))
        ' The current user's RefID is sent with every save.
        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input))
        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

        Return CType(arParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

    End Function

    Public Function Save(ByRef eMsg As String) As Boolean
        Dim SaveParams() As OleDb.OleDbParameter = LoadDBParams()

        ' On failure, eMsg is shown in a message box and False is returned.
        If Not DT.ExecuteSP("SaveKBItem", SaveParams, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If

        ' Only a new item with ID 0 adopts the output ID, so a second Save sends the stored ID
        ' instead of 0.
        If mKBItemID = 0 Then
            mKBItemID = SaveParams(SaveParams.Length - 1).Value
        End If
        Return True
    End Function

    Public Function Delete(ByRef erMsg As String) As Boolean
        Dim bCan As Boolean = True
        Dim iCount As Integer = 0
        Dim sMsg As String = ""

        Dim ds As New DataSet
        Dim params() As OleDb.OleDbParameter = CType(New ArrayList From
               {
                   AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mKBItemID, "@KBItemID", ParameterDirection.Input)}.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

        ' A failed count query returns False with no message box.
        If Not DT.ExecuteSPFill("[GetKBItemUsageCount]", params, "count", ds, erMsg) Then
            Return False
        End If

        ' Only the first row's Count is read; if the result has no rows, bCan stays True and the
        ' delete proceeds.
        For Each dr As DataRow In ds.Tables("count").Rows
            iCount = AlmeVo.xNullFunctions.iNull(dr.Item("Count"))
            If iCount > 0 Then
                bCan = False
            End If
            Exit For
        Next
        If bCan Then
            ' The delete command is text built from the KBItem object type, this item's ID and the
            ' current user's RefID.
            sMsg = "EXEC DeleteObject " & CType(AlmeVo.Enums.ObjectTypes.KBItem, Integer) & ", " & AlmeVo.xNullFunctions.iNull(mKBItemID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
            If Not DT.ExecuteSQL(sMsg, erMsg, Nothing) Then
                Return False
            End If
        Else
            ' A count of 1 yields "1 item" and a count of 2 yields "2 items".
            erMsg = "This Knowledge Base Item is currently being used by " & iCount.ToString & " item" & IIf(iCount = 1, "", "s") & ". It cannot be deleted at this time."
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Violation is 0 and Maintenance is 1, matching the integers read into KBItemType.
    ''' </summary>
    Public Enum KBItemTypes
        Violation
        Maintenance
    End Enum

    ''' <summary>
    ''' Behavioral is 0 and Structural is 1, the integers read into ViolationType.
    ''' </summary>
    Public Enum KBItemViolationTypes
        Behavioral
        Structural
    End Enum
End Class
