' Represents one custom field code and the set of template ids it belongs to. Loading from a
' DataRow also runs a second query that fills the template list from the link table. Save calls a
' stored procedure for the code itself, takes the new id from the trailing output parameter when
' the code was new, and then rewrites the template links by deleting and re-inserting them. Delete
' hands the object type, id and user id to a generic delete procedure.
Imports System.Data.OleDb
Imports CaliberData
Imports AlmeVo.Enums
Imports AlmeVo
Imports SharedObjects.Globals

Public Class CustomFieldCode
    Private mFieldCodeID As Integer
    Private mFieldCodeType As FieldCodeTypes

    Private mCode As String = ""
    ''' <summary>
    ''' No initializer, so Label is Nothing until it is loaded or set.
    ''' </summary>
    Private mLabel As String
    Private mDescription As String = ""
    Private mDefaultValue As String = ""
    Private mTemplates As New List(Of Integer)
    Private mLinkType As LinkTypes
    Private mLinkID As Integer
    Private mCreatedBy As String = ""
    ''' <summary>
    ''' Not read from the row and not sent by LoadDBParams, so it only holds what callers assign.
    ''' </summary>
    Private mCurrentValue As String
    Private mEditable As Boolean


    Public Enum FieldCodeTypes
        Text = 0
        Image = 1
        Link = 2
        ' Names the 005 (Caliber) files use.
        dynamic = Link
    End Enum

    Public Enum LinkTypes
        FactSheetItem = 0
        CustomField = 1
    End Enum

    ''' <summary>
    ''' Leaves FieldCodeID at 0, which Save treats as a new code, and keeps the empty template list
    ''' from the field initializer.
    ''' </summary>
    Sub New()

    End Sub

    Sub New(dr As DataRow)

        Dim Sql As String = ""
        mFieldCodeID = iNull(dr("FieldCodeID"))
        mFieldCodeType = iNull(dr("FieldCodeType"))
        mCode = sNull(dr("Code"))
        mLabel = sNull(dr("Label"))
        mDescription = sNull(dr("Description"))
        mDefaultValue = sNull(dr("DefaultValue"))
        mLinkType = iNull(dr("LinkType"))
        mLinkID = iNull(dr("LinkID"))
        mCreatedBy = sNull(dr("CreatedBy"))
        mEditable = bNull(dr("Editable"))

        mTemplates = New List(Of Integer)

        ' Get Templates
        Dim ds As New DataSet, er As String = ""
        ' DISTINCT collapses repeated links; when the query fails the list stays empty and the
        ' error text in er is dropped.
        Sql = "SELECT DISTINCT TemplateID FROM LinkCustomFieldCodeToTemplate WHERE CFCID = " & iNull(mFieldCodeID, 1)
        If DT.SelectFill(Sql, "Templates", ds, er) Then
            For Each r As DataRow In ds.Tables("Templates").Rows
                mTemplates.Add(iNull(r("TemplateID")))
            Next
        End If
    End Sub

    Private Function LoadDBParams() As OleDbParameter()
        Return (New ArrayList From {BuildParam(OleDbType.Integer, mFieldCodeID, "@FieldCodeID"),
                            BuildParam(OleDbType.Integer, mFieldCodeType, "@FieldCodeType"),
                            BuildParam(OleDbType.VarChar, sNull(mCode), "@Code", , 100),
                            BuildParam(OleDbType.VarChar, sNull(mLabel), "@Label", , 100),
                            BuildParam(OleDbType.LongVarChar, sNull(mDescription), "@Description"),
                            BuildParam(OleDbType.LongVarChar, sNull(mDefaultValue), "@DefaultValue"),
                            BuildParam(OleDbType.Integer, mLinkType, "@LinkType"),
                            BuildParam(OleDbType.Integer, mLinkID, "@LinkID"),
                            BuildParam(OleDbType.Boolean, mEditable, "@Editable"),
                            BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"),
                            BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)}).ToArray(GetType(OleDbParameter))
    End Function
    Public Function Save(ByRef eMsg As String) As Boolean

        Dim sql As String = ""
        Dim db() = LoadDBParams()

        ' On failure this shows a modal message box before returning False, so eMsg reaches both
        ' the user and the caller.
        If Not DT.ExecuteSP("SaveCustomFieldCode", db, eMsg) Then
            MsgBox(eMsg, vbExclamation, "Save Error")
            Return False
        End If

        ' Only a new code takes the generated id; an existing positive id is kept as it was.
        If mFieldCodeID <= 0 Then
            mFieldCodeID = db(db.Length - 1).Value
        End If

        ' Save Templates
        sql = "DELETE FROM LinkCustomFieldCodeToTemplate WHERE CFCID = " & iNull(mFieldCodeID, 1)
        ' All links for this code are removed before the current list is written, so the stored
        ' links end up matching mTemplates; the results of this delete and of the inserts are not
        ' checked, and Save returns True either way.
        DT.Delete(sql, eMsg, 0)

        For Each i In mTemplates
            sql = "INSERT INTO LinkCustomFieldCodeToTemplate (CFCID, TemplateID) VALUES (" & iNull(mFieldCodeID, 1) & ", " & iNull(i, 1) & ")"
            DT.Insert(sql, eMsg)
        Next
        Return True
    End Function

    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sql As String = ""
        ' Returns the ExecuteSQL result; the fields of this object, including its id, are left
        ' unchanged.
        sql = "EXEC DeleteObject " & iNull(Enums.ObjectTypes.CustomFieldCode, 1) & ", " & iNull(mFieldCodeID, 1) & ", " & iNull(gUsr.RefID, 1)
        Return DT.ExecuteSQL(sql, eMsg)
    End Function


    Public Property FieldCodeID() As Integer
        Get
            Return mFieldCodeID
        End Get
        Set(ByVal value As Integer)
            mFieldCodeID = value
        End Set
    End Property

    Public Property FieldCodeType() As FieldCodeTypes
        Get
            Return mFieldCodeType
        End Get
        Set(ByVal value As FieldCodeTypes)
            mFieldCodeType = value
        End Set
    End Property

    Public Property Code() As String
        Get
            Return mCode
        End Get
        Set(ByVal value As String)
            mCode = value
        End Set
    End Property

    Public Property Label() As String
        Get
            Return mLabel
        End Get
        Set(ByVal value As String)
            mLabel = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property

    Public Property DefaultValue() As String
        Get
            Return mDefaultValue
        End Get
        Set(ByVal value As String)
            mDefaultValue = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live list, so items added or removed through it are written by the next Save.
    ''' </summary>
    Public Property Templates() As List(Of Integer)
        Get
            Return mTemplates
        End Get
        Set(ByVal value As List(Of Integer))
            mTemplates = value
        End Set
    End Property

    Public Property LinkType() As LinkTypes
        Get
            Return mLinkType
        End Get
        Set(ByVal value As LinkTypes)
            mLinkType = value
        End Set
    End Property

    Public Property LinkID() As Integer
        Get
            Return mLinkID
        End Get
        Set(ByVal value As Integer)
            mLinkID = value
        End Set
    End Property

    Public Property CreatedBy() As String
        Get
            Return mCreatedBy
        End Get
        Set(ByVal value As String)
            mCreatedBy = value
        End Set
    End Property

    Public Property CurrentValue() As String
        Get
            Return mCurrentValue
        End Get
        Set(ByVal value As String)
            mCurrentValue = value
        End Set
    End Property

    Public Property Editable As Boolean
        Get
            Return mEditable
        End Get
        Set(value As Boolean)
            mEditable = value
        End Set
    End Property
End Class
