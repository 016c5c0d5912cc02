Public Class MaintenanceCategory
    Private mCategoryID As Integer
    Private mCategory As String = ""
    Private mLineItemCode As String = ""

    Public Property CategoryID() As Integer
        Get
            Return mCategoryID
        End Get
        Set(value As Integer)
            mCategoryID = value
        End Set
    End Property
    Public Property Category() As String
        Get
            Return mCategory
        End Get
        Set(value As String)
            mCategory = value
        End Set
    End Property
    Public Property LineItemCode() As String
        Get
            Return mLineItemCode
        End Get
        Set(value As String)
            mLineItemCode = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' Returns the category name, so any string conversion or list display of the object shows
        ' that name rather than the type name.
        Return mCategory
    End Function
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Every column named here must exist in the row's table, since dr.Item throws for an unknown
    ''' column name.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mCategoryID = AlmeVo.xNullFunctions.iNull(dr.Item("CategoryID"))
        mCategory = AlmeVo.xNullFunctions.sNull(dr.Item("Category"))
        mLineItemCode = AlmeVo.xNullFunctions.sNull(dr.Item("LineItemCode"))
    End Sub

    Private Function LoadDBParams() As System.Data.OleDb.OleDbParameter()

        Dim [paramArray] As System.Data.OleDb.OleDbParameter() = New Data.OleDb.OleDbParameter() {}
        Dim paramList As New ArrayList
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, mCategoryID, "@CategoryID", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.VarChar, AlmeVo.xNullFunctions.sNull(mCategory), "@Category", , 100))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.VarChar, AlmeVo.xNullFunctions.sNull(mLineItemCode), "@LineItemCode", , 50))
        ' The current user's RefID goes with every save, and Delete sends the same value as the
        ' third DeleteObject argument.
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@EmployeeID"))
        ' Must stay the last entry: with five parameters Save reads ps(4), so anything added after
        ' this line would make Save read the wrong value.
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        [paramArray] = paramList.ToArray(GetType(System.Data.OleDb.OleDbParameter))

        Return [paramArray]

    End Function
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim ps As OleDb.OleDbParameter() = LoadDBParams()
        If Not DT.ExecuteSP("SaveMaintenanceCategory", ps, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            If mCategoryID <= 0 Then
                ' For a new category CategoryID is 0 going in and ps.Length is 5, so ps(4) is
                ' @NewID and its value becomes CategoryID, letting a later Save or Delete address
                ' the same row.
                mCategoryID = AlmeVo.xNullFunctions.iNull(ps(ps.Length - 1).Value)
            End If
            Return True
        End If
    End Function
    ''' <summary>
    ''' Unlike Save, shows no message box, so the caller must report eMsg. The command passes the
    ''' object type, this category's ID and the current user's RefID, in that order.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sSQL As String = ""
        sSQL = "EXEC DeleteObject " & AlmeVo.xNullFunctions.iNull(AlmeVo.Enums.ObjectTypes.MaintenanceCategory) & ", " & AlmeVo.xNullFunctions.iNull(mCategoryID) & ", " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID)
        If Not DT.ExecuteSQL(sSQL, eMsg) Then
            Return False
        Else
            Return True
        End If
    End Function

End Class

''' <summary>
''' An invoice header whose LineItems are saved under the header's ID each time the header itself is
''' saved.
''' </summary>
Public Class MaintenanceCompanyInvoice
    Private mMCInvoiceID As Integer
    Private mClientID As Integer
    Private mCaliberInvoiceID As Integer
    Private mProblemID As Integer
    Private mInvoiceNumber As String = ""
    Private mInvoiceDate As Date
    Private mAmount As Decimal
    ''' <summary>
    ''' Starts as an empty list so Save's loop runs zero times when no items were added. Save casts
    ''' each element to MaintenanceCompanyInvoiceLineItem, so an element of any other type makes
    ''' Save throw.
    ''' </summary>
    Private mLineItems As New ArrayList
    Private mDueDate As Date
    Private mDescription As String = ""
    Public Property MCInvoiceID() As Integer
        Get
            Return mMCInvoiceID
        End Get
        Set(value As Integer)
            mMCInvoiceID = value
        End Set
    End Property
    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property
    Public Property CaliberInvoiceID() As Integer
        Get
            Return mCaliberInvoiceID
        End Get
        Set(value As Integer)
            mCaliberInvoiceID = value
        End Set
    End Property
    Public Property ProblemID() As Integer
        Get
            Return mProblemID
        End Get
        Set(value As Integer)
            mProblemID = value
        End Set
    End Property
    Public Property InvoiceNumber() As String
        Get
            Return mInvoiceNumber
        End Get
        Set(value As String)
            mInvoiceNumber = value
        End Set
    End Property
    Public Property InvoiceDate() As Date
        Get
            Return mInvoiceDate
        End Get
        Set(value As Date)
            mInvoiceDate = value
        End Set
    End Property
    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(value As Decimal)
            mAmount = value
        End Set
    End Property
    Public Property LineItems() As ArrayList
        Get
            Return mLineItems
        End Get
        Set(value As ArrayList)
            mLineItems = value
        End Set
    End Property
    Public Property DueDate() As Date
        Get
            Return mDueDate
        End Get
        Set(value As Date)
            mDueDate = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(value As String)
            mDescription = value
        End Set
    End Property
    Public Sub New()
    End Sub
    Public Sub New(ByVal dr As DataRow)
        mMCInvoiceID = AlmeVo.xNullFunctions.iNull(dr.Item("MCInvoiceID"))
        mClientID = AlmeVo.xNullFunctions.iNull(dr.Item("ClientID"))
        mCaliberInvoiceID = AlmeVo.xNullFunctions.iNull(dr.Item("CaliberInvoiceID"))
        mProblemID = AlmeVo.xNullFunctions.iNull(dr.Item("ProblemID"))
        mInvoiceNumber = AlmeVo.xNullFunctions.sNull(dr.Item("InvoiceNumber"))
        mInvoiceDate = AlmeVo.xNullFunctions.dNull(dr.Item("InvoiceDate"))
        mAmount = AlmeVo.xNullFunctions.decNull(dr.Item("Amount"))
        ' DueDate is the only optional column. When the row's table lacks it, DueDate keeps the
        ' default Date value (midnight, 1 January of year 1), while every other column read here
        ' is required.
        If dr.Table IsNot Nothing AndAlso dr.Table.Columns.Contains("DueDate") Then
            mDueDate = AlmeVo.xNullFunctions.dNull(dr.Item("DueDate"))
        End If
        mDescription = AlmeVo.xNullFunctions.sNull(dr.Item("Description"))
    End Sub

    Private Function LoadDBParams() As System.Data.OleDb.OleDbParameter()

        Dim [paramArray] As System.Data.OleDb.OleDbParameter() = New Data.OleDb.OleDbParameter() {}
        Dim paramList As New ArrayList
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, mMCInvoiceID, "@MCInvoiceID", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, mCaliberInvoiceID, "@CaliberInvoiceID", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, mProblemID, "@ProblemID", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.VarChar, mInvoiceNumber, "@InvoiceNumber", ParameterDirection.Input, 50))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Date, mInvoiceDate, "@InvoiceDate", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Decimal, mAmount, "@Amount", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Date, mDueDate, "@DueDate", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.LongVarChar, mDescription, "@Description", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@EmployeeID"))
        ' Eleventh and last parameter, read by Save as ps(10), so it must stay last.
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        [paramArray] = paramList.ToArray(GetType(System.Data.OleDb.OleDbParameter))

        Return [paramArray]

    End Function
    ''' <summary>
    ''' The header is saved first because each line item needs the header's ID. After that the items
    ''' are saved in list order.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim ps As OleDb.OleDbParameter() = LoadDBParams()
        If Not DT.ExecuteSP("SaveMaintenanceCompanyInvoice", ps, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            If mMCInvoiceID <= 0 Then
                mMCInvoiceID = AlmeVo.xNullFunctions.iNull(ps(ps.Length - 1).Value)
            End If
            ' Each item gets the header's ID before its own Save, so items on a new invoice link
            ' to the ID just returned. The loop returns False at the first failing item, which has
            ' already shown its own message box. The header and the items saved before it are not
            ' undone here.
            For Each item As MaintenanceCompanyInvoiceLineItem In mLineItems
                item.MCInvoiceID = mMCInvoiceID
                If Not item.Save(eMsg) Then
                    Return False
                End If
            Next

            Return True
        End If
    End Function
    ''' <summary>
    ''' Sends only this invoice's ID to DeleteObject. Nothing here deletes the items in LineItems
    ''' separately.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sSQL As String = ""
        sSQL = "EXEC DeleteObject " & AlmeVo.xNullFunctions.iNull(AlmeVo.Enums.ObjectTypes.MaintenanceCompanyInvoice) & ", " & AlmeVo.xNullFunctions.iNull(mMCInvoiceID) & ", " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID)
        If Not DT.ExecuteSQL(sSQL, eMsg) Then
            Return False
        Else
            Return True
        End If
    End Function
End Class

''' <summary>
''' One invoice line, whose Details entries are written as link rows after the line itself is saved.
''' </summary>
Public Class MaintenanceCompanyInvoiceLineItem
    Private mLineDate As Date
    Private mDescription As String = ""
    Private mTotalAmount As Decimal = 0
    Private mAmountPer As Decimal = 0
    Private mQuantity As Decimal = 0
    Private mMCLineItemID As Integer
    Private mMCInvoiceID As Integer
    Private mCaliberLineItemID As Integer
    Private mCode As String
    Private mCategoryID As Integer
    ''' <summary>
    ''' Each entry is converted through iNull and written as a TMID in
    ''' MaintenanceCompanyLineItemDetails when Save succeeds.
    ''' </summary>
    Private mDetails As New ArrayList
    Private mTaxAmount As Decimal
    Private mType As TimeMaterialEntry.TimeMaterialTypes
    Public Property MCLineItemID() As Integer
        Get
            Return mMCLineItemID
        End Get
        Set(value As Integer)
            mMCLineItemID = value
        End Set
    End Property
    Public Property MCInvoiceID() As Integer
        Get
            Return mMCInvoiceID
        End Get
        Set(value As Integer)
            mMCInvoiceID = value
        End Set
    End Property
    Public Property CaliberLineItemID() As Integer
        Get
            Return mCaliberLineItemID
        End Get
        Set(value As Integer)
            mCaliberLineItemID = value
        End Set
    End Property
    Public Property Code() As String
        Get
            Return mCode
        End Get
        Set(value As String)
            mCode = value
        End Set
    End Property
    Public Property CategoryID() As Integer
        Get
            Return mCategoryID
        End Get
        Set(value As Integer)
            mCategoryID = value
        End Set
    End Property
    Public Property TotalAmount() As Decimal
        Get
            Return mTotalAmount
        End Get
        Set(value As Decimal)
            mTotalAmount = value
        End Set
    End Property
    Public Property AmountPer() As Decimal
        Get
            Return mAmountPer
        End Get
        Set(value As Decimal)
            mAmountPer = value
        End Set
    End Property
    Public Property Quantity() As Decimal
        Get
            Return mQuantity
        End Get
        Set(value As Decimal)
            mQuantity = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(value As String)
            mDescription = value
        End Set
    End Property
    Public Property Details() As ArrayList
        Get
            Return mDetails
        End Get
        Set(value As ArrayList)
            mDetails = value
        End Set
    End Property

    Public Property LineDate() As Date
        Get
            Return mLineDate
        End Get
        Set(value As Date)
            mLineDate = value
        End Set
    End Property

    Public Property TaxAmount() As Decimal
        Get
            Return mTaxAmount
        End Get
        Set(value As Decimal)
            mTaxAmount = value
        End Set
    End Property
    Public Property Type() As TimeMaterialEntry.TimeMaterialTypes
        Get
            Return mType
        End Get
        Set(value As TimeMaterialEntry.TimeMaterialTypes)
            mType = value
        End Set
    End Property
    Public Sub New()
    End Sub
    Public Sub New(ByVal dr As DataRow)
        mMCLineItemID = AlmeVo.xNullFunctions.iNull(dr.Item("MCLineItemID"))
        mMCInvoiceID = AlmeVo.xNullFunctions.iNull(dr.Item("MCInvoiceID"))
        mCaliberLineItemID = AlmeVo.xNullFunctions.iNull(dr.Item("CaliberLineItemID"))
        mCode = AlmeVo.xNullFunctions.sNull(dr.Item("Code"))
        mCategoryID = AlmeVo.xNullFunctions.iNull(dr.Item("CategoryID"))
        ' The Amount column feeds TotalAmount, and LoadDBParams sends TotalAmount back as @Amount,
        ' so the property name and the column name differ.
        mTotalAmount = AlmeVo.xNullFunctions.decNull(dr.Item("Amount"))
        mAmountPer = AlmeVo.xNullFunctions.decNull(dr.Item("AmountPer"))
        mQuantity = AlmeVo.xNullFunctions.decNull(dr.Item("Quantity"))
        mDescription = AlmeVo.xNullFunctions.sNull(dr.Item("Description"))
        mTaxAmount = AlmeVo.xNullFunctions.decNull(dr.Item("TaxAmount"))
        ' The integer from the Type column is converted to TimeMaterialTypes implicitly. A number
        ' that matches no member is kept as that number, not rejected.
        mType = AlmeVo.xNullFunctions.iNull(dr.Item("Type"))
    End Sub

    Private Function LoadDBParams() As System.Data.OleDb.OleDbParameter()

        Dim [paramArray] As System.Data.OleDb.OleDbParameter() = New Data.OleDb.OleDbParameter() {}
        Dim paramList As New ArrayList
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, mMCLineItemID, "@MCLineItemID", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, mMCInvoiceID, "@MCInvoiceID", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, mCaliberLineItemID, "@CaliberLineItemID", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, mCategoryID, "@CategoryID", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.VarChar, mCode, "@Code", ParameterDirection.Input, 50))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Decimal, mTotalAmount, "@Amount", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Decimal, mAmountPer, "@AmountPer", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Decimal, mQuantity, "@Quanity", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.LongVarChar, mDescription, "@Description", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Decimal, mTaxAmount, "@TaxAmount", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, mType, "@Type", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@EmployeeID"))
        ' Thirteenth and last parameter, read by Save as ps(12), so new parameters belong above
        ' it.
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        [paramArray] = paramList.ToArray(GetType(System.Data.OleDb.OleDbParameter))

        Return [paramArray]

    End Function
    ''' <summary>
    ''' The line is saved before its details so that a new line already has its ID when the detail
    ''' rows refer to it.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim sSQL As String = ""
        Dim ps As OleDb.OleDbParameter() = LoadDBParams()
        If Not DT.ExecuteSP("SaveMaintenanceCompanyInvoiceLineItem", ps, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            If mMCLineItemID <= 0 Then
                mMCLineItemID = AlmeVo.xNullFunctions.iNull(ps(ps.Length - 1).Value)
            End If
            ' Runs one INSERT per entry in Details, in list order, and an empty list inserts
            ' nothing. For a new line whose @NewID comes back as 7, with Details holding 3 and 5,
            ' the rows (7, 3) and (7, 5) are inserted. The first failed insert shows a message box
            ' and returns False, and earlier rows stay written.
            For i As Integer = 0 To mDetails.Count - 1
                sSQL = "INSERT INTO MaintenanceCompanyLineItemDetails (MCLineItemID, TMID) VALUES (" & AlmeVo.xNullFunctions.iNull(mMCLineItemID) & ", " & AlmeVo.xNullFunctions.iNull(mDetails(i)) & ")"
                If Not DT.ExecuteSQL(sSQL, eMsg) Then
                    MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                    Return False
                End If
            Next

            Return True
        End If
    End Function
    ''' <summary>
    ''' Like the other Delete methods, this reports failure only through eMsg and the False result.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sSQL As String = ""
        sSQL = "EXEC DeleteObject " & AlmeVo.xNullFunctions.iNull(AlmeVo.Enums.ObjectTypes.MaintenanceCompanyInvoiceLineItem) & ", " & AlmeVo.xNullFunctions.iNull(mMCLineItemID) & ", " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID)
        If Not DT.ExecuteSQL(sSQL, eMsg) Then
            Return False
        Else
            Return True
        End If
    End Function
End Class
''' <summary>
''' A location with a sales tax value, shown by its Location text and saved through the
''' SaveMaintenanceLocation procedure.
''' </summary>
Public Class TaxType
    Private mMLocID As Integer
    Private mLocation As String = ""
    Private mSalesTax As Decimal
    Public Property MLocID() As Integer
        Get
            Return mMLocID
        End Get
        Set(value As Integer)
            mMLocID = value
        End Set
    End Property
    Public Property Location() As String
        Get
            Return mLocation
        End Get
        Set(value As String)
            mLocation = value
        End Set
    End Property
    Public Property SalesTax() As Decimal
        Get
            Return mSalesTax
        End Get
        Set(value As Decimal)
            mSalesTax = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the location text, so list displays and string conversions show it.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mLocation
    End Function
    Public Sub New()
    End Sub
    Public Sub New(ByVal dr As DataRow)
        mMLocID = AlmeVo.xNullFunctions.iNull(dr.Item("MLocID"))
        mLocation = AlmeVo.xNullFunctions.sNull(dr.Item("Location"))
        mSalesTax = AlmeVo.xNullFunctions.decNull(dr.Item("SalesTax"))
    End Sub
    Private Function LoadDBParams() As System.Data.OleDb.OleDbParameter()

        Dim [paramArray] As System.Data.OleDb.OleDbParameter() = New Data.OleDb.OleDbParameter() {}
        Dim paramList As New ArrayList
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, mMLocID, "@MLocID", ParameterDirection.Input))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.VarChar, AlmeVo.xNullFunctions.sNull(mLocation), "@Location", , 100))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Decimal, AlmeVo.xNullFunctions.sNull(mSalesTax), "@SalesTax"))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@EmployeeID"))
        ' Fifth and last parameter, read by Save as ps(4).
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        [paramArray] = paramList.ToArray(GetType(System.Data.OleDb.OleDbParameter))

        Return [paramArray]

    End Function
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim ps As OleDb.OleDbParameter() = LoadDBParams()
        If Not DT.ExecuteSP("SaveMaintenanceLocation", ps, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            ' Uses the MLocID property rather than the field. The effect is the same, since the
            ' property only wraps mMLocID.
            If MLocID <= 0 Then
                MLocID = AlmeVo.xNullFunctions.iNull(ps(ps.Length - 1).Value)
            End If
            Return True
        End If
    End Function
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sSQL As String = ""
        ' The object type sent is ObjectTypes.MaintenanceLocation, matching the location procedure
        ' that Save calls.
        sSQL = "EXEC DeleteObject " & AlmeVo.xNullFunctions.iNull(AlmeVo.Enums.ObjectTypes.MaintenanceLocation) & ", " & AlmeVo.xNullFunctions.iNull(MLocID) & ", " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID)
        If Not DT.ExecuteSQL(sSQL, eMsg) Then
            Return False
        Else
            Return True
        End If
    End Function
End Class
