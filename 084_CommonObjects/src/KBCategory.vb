' Represents a knowledge base category that loads from a DataRow and saves through the
' SaveKBCategory stored procedure. It deletes only when a usage count says nothing refers to it.
' Save and Delete both send the current user's RefID. Save writes a newly issued ID back into
' KBCatID, so a later Delete targets the stored row.
Imports Common_Objects.Globals

Public Class KBCategory
    Private mKBCatID As Integer
    Private mKBCatType As KBCategoryTypes
    Private mCategoryName As String = ""
    Private mInactive As Boolean = False

    Public Property KBCatID() As Integer
        Get
            Return mKBCatID
        End Get
        Set(ByVal Value As Integer)
            mKBCatID = Value
        End Set
    End Property

    Public Property KBCatType() As KBCategoryTypes
        Get
            Return mKBCatType
        End Get
        Set(ByVal Value As KBCategoryTypes)
            mKBCatType = Value
        End Set
    End Property

    Public Property CategoryName() As String
        Get
            Return mCategoryName
        End Get
        Set(ByVal Value As String)
            mCategoryName = Value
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
    ''' Makes the object display as its category name wherever it is converted to text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return CategoryName
    End Function

    Public Sub New()

    End Sub

    Public Sub New(ByVal dr As DataRow)
        mKBCatID = AlmeVo.xNullFunctions.iNull(dr.Item("KBCatID"))
        mKBCatType = AlmeVo.xNullFunctions.iNull(dr.Item("KBCatType"))
        mCategoryName = AlmeVo.xNullFunctions.sNull(dr.Item("CategoryName"))
        ' Inactive stays False when the source row has no Inactive column.
        If dr.Table.Columns.Contains("Inactive") Then mInactive = AlmeVo.xNullFunctions.bNull(dr.Item("Inactive"))
    End Sub

    Private Function LoadDBParameters() As OleDb.OleDbParameter()
        Dim arParams As New ArrayList

        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mKBCatID, "@KBCatID", ParameterDirection.Input))
        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mKBCatType, "@KBCatType", ParameterDirection.Input))
        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mCategoryName, "@CategoryName", ParameterDirection.Input, 400))
        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mInactive, "@Inactive", ParameterDirection.Input))
        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input))
        arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

        Return CType(arParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
    End Function

    ''' <summary>
    ''' When the procedure fails, eMsg is shown in a message box and False is returned.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim SaveParams() As OleDb.OleDbParameter = LoadDBParameters()

        If Not DT.ExecuteSP("SaveKBCategory", SaveParams, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If

        ' Only a new category with ID 0 takes the output ID, so a second Save sends the stored ID
        ' instead of 0.
        If mKBCatID = 0 Then
            mKBCatID = SaveParams(SaveParams.Length - 1).Value
        End If
        Return True
    End Function

    Public Function Delete(ByRef erMsg As String) As Boolean
        Dim bCan As Boolean = True
        Dim iCount As Integer = 0

        Dim ds As New DataSet
        Dim params() As OleDb.OleDbParameter = CType(New ArrayList From
                {
                    AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mKBCatID, "@KBCatID", ParameterDirection.Input)}.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

        ' A failed count query returns False without a message box, unlike Save.
        If Not DT.ExecuteSPFill("[GetKBCatUsageCount]", params, "count", ds, erMsg) Then
            Return False
        End If


        ' Only the first row's Count is used; an empty result leaves bCan True and the delete goes
        ' ahead.
        For Each dr As DataRow In ds.Tables("count").Rows
            iCount = AlmeVo.xNullFunctions.iNull(dr.Item("Count"))
            If iCount > 0 Then
                bCan = False
            End If
            Exit For
        Next

        Dim sMsg As String = ""
        If bCan Then
            ' The delete runs as a DeleteObject command built as text from the KBCategory object
            ' type, this ID and the current user's RefID.
            sMsg = "EXEC DeleteObject " & CType(AlmeVo.Enums.ObjectTypes.KBCategory, Integer) & ", " & AlmeVo.xNullFunctions.iNull(mKBCatID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
            If Not DT.ExecuteSQL(sMsg, erMsg, Nothing) Then
                Return False
            End If
        Else
            ' IIf picks the plural: a count of 1 gives "1 item", a count of 3 gives "3 items".
            erMsg = "This Knowledge Base Category is currently being used by " & iCount.ToString & " item" & IIf(iCount = 1, "", "s") & ". It cannot be deleted at this time."
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Violation is 0 and Maintenance is 1, the integers the KBCatType column maps onto.
    ''' </summary>
    Public Enum KBCategoryTypes
        Violation
        Maintenance
    End Enum
End Class
