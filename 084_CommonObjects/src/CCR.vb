' Holds one CCR record (ids, code, text, comment and page number) and moves it to and from the
' database. An instance is built empty or from a DataRow, and Tooltip and ToString turn its code,
' page and text into display strings. Save sends every field, plus the current user's RefID, to
' the SaveCCR procedure and picks up a new id from its output parameter. Delete passes the id to
' DeleteObject under the fixed type number 38.
Imports AlmeVo
Imports System.Data.OleDb
Imports SharedObjects
Public Class CCR
    Private mCCRID As Integer

    Public Property CCRID() As Integer
        Get
            Return mCCRID
        End Get
        Set(ByVal value As Integer)
            mCCRID = value
        End Set
    End Property

    Private mClientID As Integer
    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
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

    Private mText As String
    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal value As String)
            mText = value
        End Set
    End Property

    Private mComment As String
    Public Property Comment() As String
        Get
            Return mComment
        End Get
        Set(ByVal value As String)
            mComment = value
        End Set
    End Property

    Private mPageNumber As String
    Public Property PageNumber() As String
        Get
            Return mPageNumber
        End Get
        Set(ByVal value As String)
            mPageNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Joins the non-empty parts with line breaks, adding a break only after earlier text; a
    ''' Nothing field compares equal to "" in VB, so it is skipped too. Example: Code "A1",
    ''' PageNumber "3", Text "x" gives "Code: A1", "Page: 3" and "x" on three lines, while Text
    ''' alone gives just "x".
    ''' </summary>
    Public ReadOnly Property Tooltip()
        Get
            Dim ToolTipString As String = ""
            If mCode <> "" Then
                ToolTipString = "Code: " & mCode
            End If
            If mPageNumber <> "" Then
                ToolTipString = ToolTipString & IIf(ToolTipString <> "", vbCrLf, "") & "Page: " & mPageNumber
            End If
            If mText <> "" Then
                ToolTipString = ToolTipString & IIf(ToolTipString <> "", vbCrLf, "") & mText
            End If

            Return ToolTipString
        End Get
    End Property


    ''' <summary>
    ''' Same order and skipping rules as Tooltip but on one line with the page in parentheses, so
    ''' the example above gives "Code: A1 (Page: 3) x".
    ''' </summary>
    Public Overrides Function ToString() As String

        Dim ToolTipString As String = ""
        If mCode <> "" Then
            ToolTipString = "Code: " & mCode
        End If
        If mPageNumber <> "" Then
            ToolTipString = ToolTipString & IIf(ToolTipString <> "", " ", "") & "(Page: " & mPageNumber & ")"
        End If
        If mText <> "" Then
            ToolTipString = ToolTipString & IIf(ToolTipString <> "", " ", "") & mText
        End If

        Return ToolTipString


    End Function

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Columns are read by name, so the row must hold all six columns or indexing it throws.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)

        mCCRID = iNull(dr("CCRID"))
        mClientID = iNull(dr("ClientID"))
        mCode = sNull(dr("Code"))
        mText = sNull(dr("Text"))
        mComment = sNull(dr("Comment"))
        mPageNumber = sNull(dr("PageNumber"))
    End Sub

    Private Function LoadDBParams() As OleDbParameter()
        Dim alParams As New ArrayList
        alParams.Add(BuildParam.BuildParam(OleDbType.Integer, mCCRID, "@CCRID", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDbType.VarChar, mCode, "@Code", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDbType.LongVarChar, mText, "@Text", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDbType.LongVarChar, mComment, "@Comment", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDbType.VarChar, mPageNumber, "@PageNumber", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

        Return alParams.ToArray(GetType(System.Data.OleDb.OleDbParameter))

    End Function

    Public Function Save(ByRef eMsg As String) As Boolean
        Dim prmArray() As OleDbParameter = LoadDBParams()

        ' On failure the text left in eMsg is shown in a message box before returning False.
        If DT.ExecuteSP("SaveCCR", prmArray, eMsg) = False Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If

        ' Only a record not yet saved (id zero or negative) adopts the generated id; an existing
        ' record keeps its own.
        If mCCRID <= 0 Then
            mCCRID = iNull(prmArray(prmArray.Length - 1).Value)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds the statement by string concatenation and, unlike Save, shows no message on failure,
    ''' leaving the caller to report eMsg.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean

        Dim SQLString As String = ""

        SQLString = "EXEC DeleteObject 38, " & iNull(mCCRID, 1) & ", " & iNull(gUsr.RefID, 1)

        If DT.ExecuteSQL(SQLString, eMsg) = False Then
            Return False
        End If

        Return True
    End Function

End Class
