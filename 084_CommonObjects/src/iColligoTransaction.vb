' Holds one row of iColligoTransactions, with its firm, matter, account and amounts, and writes it
' back through the SaveiColligoTransaction stored procedure. The DataRow constructor fills the
' fields, treating four columns as optional. LoadDBParameters turns the fields into the
' procedure's parameter list, and Save runs the procedure. After that, Save takes the generated ID
' on a first save and re-reads the posted flag, AR transaction ID and firm name, so the object
' matches what the database holds. Save reports failures both through eMsg and through a message
' box.
Imports AlmeVo
Imports SharedObjects

Public Class iColligoTransaction
    Private mID As Integer
    Private mAccountTransID As Integer
    Private mFirmID As Integer
    ''' <summary>
    ''' Never sent to the database. It comes from the optional LawFirm column and is replaced by the
    ''' firm's FirmName after each successful save.
    ''' </summary>
    Private mLawFirm As String
    Private mAssociationID As Integer
    Private mMatterID As Integer
    Private mAccountID As Integer
    Private mMgmtCoFileNo As Integer
    Private mImportTransID As Integer
    Private mTransDate As Date
    Private mTransAmount As Decimal
    Private mOpenAmount As Decimal
    Private mLongDesc As String
    Private mAccountTransType As Integer
    Private mICTransCode As String
    Private mPMTransCode As String
    ''' <summary>
    ''' Posted and ARTransactionID are sent on save but then overwritten with the values read back
    ''' from the table, so the object ends up with whatever the stored procedure kept.
    ''' </summary>
    Private mPosted As Boolean
    Private mARTransactionID As Integer
    Public Property ID As Integer
        Get
            Return mID
        End Get
        Set(value As Integer)
            mID = value
        End Set
    End Property
    Public Property AccountTransID As Integer
        Get
            Return mAccountTransID
        End Get
        Set(value As Integer)
            mAccountTransID = value
        End Set
    End Property

    Public Property FirmID As Integer
        Get
            Return mFirmID
        End Get
        Set(value As Integer)
            mFirmID = value
        End Set
    End Property

    Public Property LawFirm As String
        Get
            Return mLawFirm
        End Get
        Set(value As String)
            mLawFirm = value
        End Set
    End Property

    Public Property AssociationID As Integer
        Get
            Return mAssociationID
        End Get
        Set(value As Integer)
            mAssociationID = value
        End Set
    End Property

    Public Property MatterID As Integer
        Get
            Return mMatterID
        End Get
        Set(value As Integer)
            mMatterID = value
        End Set
    End Property

    Public Property AccountID As Integer
        Get
            Return mAccountID
        End Get
        Set(value As Integer)
            mAccountID = value
        End Set
    End Property

    Public Property MgmtCoFileNo As Integer
        Get
            Return mMgmtCoFileNo
        End Get
        Set(value As Integer)
            mMgmtCoFileNo = value
        End Set
    End Property

    Public Property ImportTransID As Integer
        Get
            Return mImportTransID
        End Get
        Set(value As Integer)
            mImportTransID = value
        End Set
    End Property

    Public Property TransDate As Date
        Get
            Return mTransDate
        End Get
        Set(value As Date)
            mTransDate = value
        End Set
    End Property

    Public Property TransAmount As Decimal
        Get
            Return mTransAmount
        End Get
        Set(value As Decimal)
            mTransAmount = value
        End Set
    End Property

    Public Property OpenAmount As Decimal
        Get
            Return mOpenAmount
        End Get
        Set(value As Decimal)
            mOpenAmount = value
        End Set
    End Property

    Public Property LongDesc As String
        Get
            Return mLongDesc
        End Get
        Set(value As String)
            mLongDesc = value
        End Set
    End Property

    Public Property AccountTransType As Integer
        Get
            Return mAccountTransType
        End Get
        Set(value As Integer)
            mAccountTransType = value
        End Set
    End Property

    Public Property ICTransCode As String
        Get
            Return mICTransCode
        End Get
        Set(value As String)
            mICTransCode = value
        End Set
    End Property

    Public Property PMTransCode As String
        Get
            Return mPMTransCode
        End Get
        Set(value As String)
            mPMTransCode = value
        End Set
    End Property

    Public Property Posted As Boolean
        Get
            Return mPosted
        End Get
        Set(value As Boolean)
            mPosted = value
        End Set
    End Property

    Public Property ARTransactionID As Integer
        Get
            Return mARTransactionID
        End Get
        Set(value As Integer)
            mARTransactionID = value
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(dr As DataRow)
        ' ID, LawFirm, Posted and ARTransactionID are read only when the row's table has those
        ' columns; a row without them leaves 0, Nothing, False and 0. Every other column is read
        ' unconditionally and has to exist in the row's table.
        If dr.Table.Columns.Contains("ID") Then mID = xNullFunctions.iNull(dr("ID"), , True)
        mAccountTransID = xNullFunctions.iNull(dr("AccountTransID"), , True)
        mFirmID = xNullFunctions.iNull(dr("FirmID"), , True)
        If dr.Table.Columns.Contains("LawFirm") Then mLawFirm = xNullFunctions.sNull(dr("LawFirm"), , True)
        mAssociationID = xNullFunctions.iNull(dr("AssociationID"), , True)
        mMatterID = xNullFunctions.iNull(dr("MatterID"), , True)
        mAccountID = xNullFunctions.iNull(dr("AccountID"), , True)
        mMgmtCoFileNo = xNullFunctions.iNull(dr("MgmtCoFileNo"), , True)
        mImportTransID = xNullFunctions.iNull(dr("ImportTransID"), , True)
        mTransDate = xNullFunctions.dNull(dr("TransDate"), , True)
        mTransAmount = xNullFunctions.decNull(dr("TransAmount"), , True)
        mOpenAmount = xNullFunctions.decNull(dr("OpenAmount"), , True)
        mLongDesc = xNullFunctions.sNull(dr("LongDesc"), 0, True)
        mAccountTransType = xNullFunctions.iNull(dr("AccountTransType"), 0, True)
        mICTransCode = xNullFunctions.sNull(dr("ICTransCode"), , True)
        mPMTransCode = xNullFunctions.sNull(dr("PMTransCode"), , True)
        If dr.Table.Columns.Contains("Posted") Then mPosted = xNullFunctions.bNull(dr("Posted"), , True)
        If dr.Table.Columns.Contains("ARTransactionID") Then mARTransactionID = xNullFunctions.iNull(dr("ARTransactionID"), , True)

    End Sub
    Private Function LoadDBParameters() As OleDb.OleDbParameter()
        Dim pArr As New ArrayList
        pArr.Add(BuildParam(OleDb.OleDbType.Integer, mID, "@ID", ParameterDirection.Input))
        pArr.Add(BuildParam(OleDb.OleDbType.Integer, mAccountTransID, "@AccountTransID", ParameterDirection.Input))
        pArr.Add(BuildParam(OleDb.OleDbType.Integer, mFirmID, "@FirmID", ParameterDirection.Input))
        pArr.Add(BuildParam(OleDb.OleDbType.Integer, mAssociationID, "@AssociationID", ParameterDirection.Input))
        pArr.Add(BuildParam(OleDb.OleDbType.Integer, mMatterID, "@MatterID", ParameterDirection.Input))
        pArr.Add(BuildParam(OleDb.OleDbType.Integer, mAccountID, "@AccountID", ParameterDirection.Input))
        pArr.Add(BuildParam(OleDb.OleDbType.Integer, mMgmtCoFileNo, "@MgmtCoFileNo", ParameterDirection.Input))
        pArr.Add(BuildParam(OleDb.OleDbType.Integer, mImportTransID, "@ImportTransID", ParameterDirection.Input))
        pArr.Add(BuildParam(OleDb.OleDbType.Date, mTransDate, "@TransDate", ParameterDirection.Input))
        pArr.Add(BuildParam(OleDb.OleDbType.Decimal, mTransAmount, "@TransAmount", ParameterDirection.Input))
        pArr.Add(BuildParam(OleDb.OleDbType.Decimal, mOpenAmount, "@OpenAmount", ParameterDirection.Input))
        pArr.Add(BuildParam(OleDb.OleDbType.LongVarChar, mLongDesc, "@LongDesc", ParameterDirection.Input))
        pArr.Add(BuildParam(OleDb.OleDbType.Integer, mAccountTransType, "@AccountTransType", ParameterDirection.Input))
        pArr.Add(BuildParam(OleDb.OleDbType.LongVarChar, mICTransCode, "@ICTransCode", ParameterDirection.Input))
        pArr.Add(BuildParam(OleDb.OleDbType.LongVarChar, mPMTransCode, "@PMTransCode", ParameterDirection.Input))
        pArr.Add(BuildParam(OleDb.OleDbType.Boolean, mPosted, "@Posted", ParameterDirection.Input))
        pArr.Add(BuildParam(OleDb.OleDbType.Integer, mARTransactionID, "@ARTransactionID", ParameterDirection.Input))
        pArr.Add(BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input))
        pArr.Add(BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Return pArr.ToArray(GetType(OleDb.OleDbParameter))
    End Function

    Public Function Save(ByRef eMsg As String) As Boolean
        Dim pArr() As OleDb.OleDbParameter
        pArr = LoadDBParameters()
        ' A failed call shows eMsg in a message box before returning False, and eMsg also stays
        ' set for the caller.
        If Not DT.ExecuteSP("SaveiColligoTransaction", pArr, eMsg) Then
            MsgBox(eMsg, vbExclamation, "Save Error")
            Return False
        Else
            ' Only a first save, with ID 0, takes the generated ID from the last parameter; an
            ' existing ID is kept.
            If mID = 0 Then
                mID = CType(pArr(pArr.Length - 1).Value, Integer)
            End If

            Dim ds As New DataSet
            Dim sql As String = ""
            ' Re-reads the saved row by ID. The LEFT JOIN keeps the row even when no iColligoFirms
            ' record matches, and in that case FirmName comes back null.
            sql = "SELECT t.Posted, t.ARTransactionID, f.FirmName FROM iColligoTransactions t LEFT JOIN iColligoFirms f ON t.FirmID = f.FirmID WHERE t.ID = " & xNullFunctions.iNull(mID, 1, True)
            DT.SelectFill(sql, "X", ds, eMsg)
            ' Failure here is judged by whether table X came back, not by eMsg. The record has
            ' already been saved by this point, so a False result does not mean nothing was
            ' written.
            If Not ds.Tables.Contains("X") Then
                MsgBox(eMsg, vbExclamation, "Save Error")
                Return False
            End If
            ' If no rows come back, the three fields keep their previous values and Save still
            ' returns True.
            For Each dr As DataRow In ds.Tables("X").Rows
                mPosted = xNullFunctions.bNull(dr("Posted"), , True)
                mARTransactionID = xNullFunctions.iNull(dr("ARTransactionID"), , True)
                mLawFirm = xNullFunctions.sNull(dr("FirmName"), , True)
            Next

            Return True
        End If
    End Function
End Class
