' Holds one third-party print order and writes it to the database. Assigning Order
' binary-serializes the object into OrderBLOB straight away. Save first runs the
' TPP_SavePrintOrder stored procedure with parameters built from the scalar fields, and for an
' unsaved order it takes the new id from the output parameter. It then uploads OrderBLOB into the
' ThirdPartyPrintOrders row keyed by that id. A failure at either step shows a message box and
' returns False, with the reason in eMsg.
Imports Microsoft.VisualBasic
Imports AlmeVo
Imports CommonObjects.Assignment

Public Class PrintOrder

    Public Sub New()
    End Sub



#Region "Properties"

    ''' <summary>
    ''' Kept as a field so Save can read the output parameter after the procedure returns.
    ''' </summary>
    Private mParams() As System.Data.OleDb.OleDbParameter

    Private mOrderID As Integer
    Public Property OrderID() As Integer
        Get
            Return mOrderID
        End Get
        Set(ByVal value As Integer)
            mOrderID = value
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


    Private mPrinterID As Integer
    Public Property PrinterID() As Integer
        Get
            Return mPrinterID
        End Get
        Set(ByVal value As Integer)
            mPrinterID = value
        End Set
    End Property


    Private mPrintJobType As PrintJobTypes
    Public Property PrintJobType() As PrintJobTypes
        Get
            Return mPrintJobType
        End Get
        Set(ByVal value As PrintJobTypes)
            mPrintJobType = value
        End Set
    End Property

    Private mPageCount As Integer
    Public Property PageCount() As Integer
        Get
            Return mPageCount
        End Get
        Set(ByVal value As Integer)
            mPageCount = value
        End Set
    End Property


    Private mMailings As Integer
    Public Property Mailings() As Integer
        Get
            Return mMailings
        End Get
        Set(ByVal value As Integer)
            mMailings = value
        End Set
    End Property


    Private mOrderBLOB() As Byte
    Public Property OrderBLOB() As Byte()
        Get
            Return mOrderBLOB
        End Get
        Set(ByVal value() As Byte)
            mOrderBLOB = value
        End Set
    End Property

    ''' <summary>
    ''' Changes made to the object after it is assigned are not carried into OrderBLOB; it must be
    ''' assigned again to refresh the bytes.
    ''' </summary>
    Private mOrder As Object
    Public Property Order() As Object
        Get
            Return mOrder
        End Get
        Set(ByVal value As Object)
            mOrder = value
            Dim ms As New System.IO.MemoryStream
            Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

            ' Cleared first, so if serialization throws, OrderBLOB is Nothing while Order already
            ' holds the new object.
            mOrderBLOB = Nothing

            bf.Serialize(ms, mOrder)

            ' ReDim takes the upper bound, hence the minus one: a 120-byte stream gives indices 0
            ' to 119, which is exactly 120 bytes.
            ReDim mOrderBLOB(CInt(ms.Length - 1))
            ' Serialize leaves the position at the end of the stream; without this rewind, Read
            ' would return no bytes and the array would keep its zeros.
            ms.Position = 0
            ms.Read(mOrderBLOB, 0, CInt(ms.Length))

            ms.Flush()
            ms.Close()
        End Set
    End Property

    Private mOrderNumber As String
    Public Property OrderNumber() As String
        Get
            Return mOrderNumber
        End Get
        Set(ByVal value As String)
            mOrderNumber = value
        End Set
    End Property


    Private mOrderAccepted As Boolean
    Public Property OrderAccepted() As Boolean
        Get
            Return mOrderAccepted
        End Get
        Set(ByVal value As Boolean)
            mOrderAccepted = value
        End Set
    End Property


    Private mOrderDate As Date
    Public Property OrderDate() As Date
        Get
            Return mOrderDate
        End Get
        Set(ByVal value As Date)
            mOrderDate = value
        End Set
    End Property


    Private mOrderedBy As Integer
    Public Property OrderedBy() As Integer
        Get
            Return mOrderedBy
        End Get
        Set(ByVal value As Integer)
            mOrderedBy = value
        End Set
    End Property


    Private mOrderResponse As Object
    Public Property OrderResponse() As Object
        Get
            Return mOrderResponse
        End Get
        Set(ByVal value As Object)
            mOrderResponse = value
        End Set
    End Property


    Private mPrinterName As String
    Public Property PrinterName() As String
        Get
            Return mPrinterName
        End Get
        Set(ByVal value As String)
            mPrinterName = value
        End Set
    End Property


    Private mStatus As String
    Public Property Status() As String
        Get
            Return mStatus
        End Get
        Set(ByVal value As String)
            mStatus = value
        End Set
    End Property


    ''' <summary>
    ''' Set once when the object is constructed and has no setter, so it records when this instance
    ''' was created, not when the order was saved.
    ''' </summary>
    Private mDateCreated As Date = Now
    Public ReadOnly Property DateCreated() As Date
        Get
            Return mDateCreated
        End Get
    End Property

    Private mCost As Decimal
    Public Property Cost() As Decimal
        Get
            Return mCost
        End Get
        Set(ByVal value As Decimal)
            mCost = value
        End Set
    End Property



#End Region


#Region "Methods"

    ''' <summary>
    ''' Builds the procedure's arguments from the current fields. OrderedBy, PrinterName,
    ''' OrderResponse and OrderBLOB are not among them; Save sends the BLOB separately.
    ''' </summary>
    Private Function LoadDBParameters() As System.Data.OleDb.OleDbParameter()
        Dim [paramArray] As New ArrayList
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mOrderID, "@OrderID", ParameterDirection.Input, 0))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mPrinterID, "@PrinterID", ParameterDirection.Input, 0))
        ' The enum is passed as its Integer value.
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mPrintJobType, "@PrintJobType", ParameterDirection.Input, 0))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mPageCount, "@PageCount", ParameterDirection.Input, 0))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mMailings, "@Mailings", ParameterDirection.Input, 0))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(mOrderNumber, 0, True), "@OrderNumber", ParameterDirection.Input, 100))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mOrderAccepted, "@OrderAccepted", ParameterDirection.Input, 0))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.Date, xNullFunctions.dNull(mOrderDate, 0, True), "@OrderDate", ParameterDirection.Input, 0))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.Date, xNullFunctions.dNull(mDateCreated, 0, True), "@DateCreated", ParameterDirection.Input, 0))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(mStatus, 0, True), "@Status", ParameterDirection.Input, 100))
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.Decimal, xNullFunctions.decNull(Cost, 0, True, Nothing), "@Cost", ParameterDirection.Input, 0))
        ' The employee id comes from the global current user's RefID, not from OrderedBy.
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@EmployeeID", ParameterDirection.Input, 0))

        ' Must stay the last entry, because Save reads the new id from the final element of the
        ' array.
        [paramArray].Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

        Return [paramArray].ToArray(GetType(System.Data.OleDb.OleDbParameter))

    End Function

    ''' <summary>
    ''' Returns True only when the procedure succeeds and, if a BLOB is present, the upload also
    ''' succeeds; with no BLOB the upload is skipped.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean

        mParams = LoadDBParameters()

        If Not Globals.DT.ExecuteSP("TPP_SavePrintOrder", mParams, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            ' An id of zero or less marks an unsaved order. For example, with OrderID 0 the
            ' procedure sets @NewID to 57, so OrderID becomes 57 and the upload targets row 57; an
            ' existing id such as 12 is kept.
            If mOrderID <= 0 Then
                mOrderID = CInt(xNullFunctions.iNull(mParams(mParams.Length - 1).Value, 0, True))
            End If

            Dim ms As New System.IO.MemoryStream

            If Not mOrderBLOB Is Nothing Then
                ' The upload needs the id set above. If the upload fails, the order row is already
                ' saved and OrderID already holds its id, yet Save returns False.
                Dim uploaded As Boolean = Globals.DT.UploadObject(mOrderBLOB, "ThirdPartyPrintOrders", "OrderID", "OrderBLOB", mOrderID, eMsg)
                ms.Close()
                ms.Dispose()
                If Not uploaded Then
                    MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                    Return False
                End If
            End If

            Return True
        End If

    End Function


#End Region

End Class
