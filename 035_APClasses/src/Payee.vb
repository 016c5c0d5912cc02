' Represents a payee with an ID, a type, a name, a client and an address, and saves it through the
' "SaveOtherPayee" stored procedure. An instance is built either empty or from a DataRow, and each
' constructor creates the Data object used for all database work. Save turns the fields into OleDb
' parameters through LoadDBParameters and runs the procedure. For a new record, Save then reads
' the generated ID from the last parameter, which is an output parameter. Delete marks the payee
' as deleted and reuses Save, AllowDelete checks for active invoices, and Dispose releases the
' Data object.
Imports CaliberData
Imports AlmeVo
Imports CommonClasses
Imports LoggingService
Imports System.Reflection

Partial Public Class Payee
    Implements IDisposable
    Private mPayeeID As Integer
    Public Property PayeeID() As Integer
        Get
            Return mPayeeID
        End Get
        Set
            mPayeeID = Value
        End Set
    End Property

    Private mPayeeType As Enums.ObjectTypes
    Public Property PayeeType() As Enums.ObjectTypes
        Get
            Return mPayeeType
        End Get
        Set
            mPayeeType = Value
        End Set
    End Property

    Private mPayeeName As String = ""
    Public Property PayeeName() As String
        Get
            Return mPayeeName
        End Get
        Set
            mPayeeName = Value
        End Set
    End Property

    Private mClientID As Integer = 0
    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set
            mClientID = Value
        End Set
    End Property

    Private mIsDeleted As Boolean = False
    ''' <summary>
    ''' This field has no default. After the first constructor, Address must be assigned before
    ''' Save, because LoadDBParameters reads its members.
    ''' </summary>
    Private mAddress As Address
    Public Property Address() As Address
        Get
            Return mAddress
        End Get
        Set
            mAddress = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Using New MethodTimeLogger(GetType(Payee).GetMethod("ToString", New Type() {}), "AP.Classes")
            Return mPayeeName
        End Using
    End Function

    ''' <summary>
    ''' This is the data access object shared by Save and AllowDelete, and it is released in
    ''' Dispose.
    ''' </summary>
    Dim lDT As Data
    Dim mUserID As Integer
    Public Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As Enums.ConnectionTypes, ByVal UserID As Integer)
        lDT = New Data(cnString, wsURLStr, cnType)
        mUserID = UserID
    End Sub

    ''' <summary>
    ''' The row must have the columns PayeeID, PayeeName, ClientID, Address1, Address2, City, State,
    ''' Zip and Country, while UnitNumber is optional. PayeeType is set to Other whatever the row
    ''' holds.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As Enums.ConnectionTypes, ByVal UserID As Integer)
        lDT = New Data(cnString, wsURLStr, cnType)
        mUserID = UserID
        mPayeeID = xNullFunctions.iNull(dr("PayeeID"), , True)
        mPayeeType = Enums.ObjectTypes.Other
        mPayeeName = xNullFunctions.sNull(dr("PayeeName"), , True)
        mClientID = xNullFunctions.iNull(dr("ClientID"), , True)
        ' UnitNumber is read only when the row's table has that column; otherwise it is left
        ' empty.
        If dr.Table.Columns.Contains("UnitNumber") = True Then
            mAddress = New Address(xNullFunctions.sNull(dr("UnitNumber"), , True), xNullFunctions.sNull(dr("Address1"), , True), xNullFunctions.sNull(dr("Address2"), , True), xNullFunctions.sNull(dr("City"), , True), xNullFunctions.sNull(dr("State"), , True), xNullFunctions.sNull(dr("Zip"), , True), xNullFunctions.sNull(dr("Country"), , True))
        Else
            mAddress = New Address("", xNullFunctions.sNull(dr("Address1"), , True), xNullFunctions.sNull(dr("Address2"), , True), xNullFunctions.sNull(dr("City"), , True), xNullFunctions.sNull(dr("State"), , True), xNullFunctions.sNull(dr("Zip"), , True), xNullFunctions.sNull(dr("Country"), , True))
        End If

        If mPayeeType = Enums.ObjectTypes.Vendor Then
            mAddress = New Address("", xNullFunctions.sNull(dr("Address1"), , True), xNullFunctions.sNull(dr("Address2"), , True), xNullFunctions.sNull(dr("City"), , True), xNullFunctions.sNull(dr("State"), , True), xNullFunctions.sNull(dr("Zip"), , True), xNullFunctions.sNull(dr("Country"), , True))
        End If

    End Sub

    Private Function LoadDBParameters() As OleDb.OleDbParameter()
        Using New MethodTimeLogger(GetType(Payee).GetMethod("LoadDBParameters", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AP.Classes")
            Dim pm As ArrayList = New ArrayList
            'Fields
            pm.Add(BuildParam(OleDb.OleDbType.Integer, mPayeeID, "@PayeeID"))
            ' The enum is sent as its underlying integer value.
            pm.Add(BuildParam(OleDb.OleDbType.Integer, mPayeeType, "@PayeeType"))
            pm.Add(BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(mPayeeName), "@PayeeName", , 100))
            pm.Add(BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID"))
            pm.Add(BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(mAddress.Address1), "@Address1", , 100))
            pm.Add(BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(mAddress.Address2), "@Address2", , 100))
            pm.Add(BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(mAddress.City), "@City", , 100))
            pm.Add(BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(mAddress.State), "@State", , 500))
            pm.Add(BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(mAddress.Zip), "@Zip", , 50))
            pm.Add(BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(mAddress.Country), "@Country", , 100))
            pm.Add(BuildParam(OleDb.OleDbType.Integer, mUserID, "@UserID"))
            pm.Add(BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted"))
            'Standard Footer
            pm.Add(BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
            ' ToArray with an element type produces an OleDbParameter array rather than an Object
            ' array.
            Return pm.ToArray(GetType(OleDb.OleDbParameter))
        End Using
    End Function

    Public Function Save(ByRef eMsg As String) As Boolean
        ' The logger receives the value of eMsg as it is on entry.
        Using New MethodTimeLogger(GetType(Payee).GetMethod("Save", New Type() {GetType(String).MakeByRefType()}), "AP.Classes", True, {eMsg})
            Dim cmParams As OleDb.OleDbParameter() = LoadDBParameters()
            ' On failure the error text comes back in eMsg, is shown in a message box, and Save
            ' returns False.
            If Not lDT.ExecuteSP("SaveOtherPayee", cmParams, eMsg) Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                Return False
            Else
                ' The output value is taken only when the ID is not yet positive. For example, a
                ' new payee with ID 0 takes @NewID, while an existing payee with ID 42 keeps 42.
                If mPayeeID <= 0 Then mPayeeID = xNullFunctions.iNull(cmParams(cmParams.Length - 1).Value, , True)
                Return True
            End If
        End Using
    End Function

    Public Function AllowDelete() As Boolean
        Using New MethodTimeLogger(GetType(Payee).GetMethod("AllowDelete", New Type() {}), "AP.Classes")
            Dim sSQL As String = ""
            ' This counts invoices that point at this payee with PayeeType 99 and that are neither
            ' deleted nor voided.
            sSQL = "SELECT COUNT(*) FROM Invoices i WHERE PayeeID = " & xNullFunctions.iNull(mPayeeID, 1, True) & " AND PayeeType = 99 AND IsDeleted = 0 AND Voided = 0"
            Dim iCount As Integer = 0
            ' If the count query fails, the method returns False, so a delete is refused when the
            ' check cannot run.
            If Not lDT.SelectScalarInteger(sSQL, iCount, "") Then Return False
            ' A single active invoice is enough to block the delete.
            If iCount > 0 Then
                Return False
            Else
                Return True
            End If
        End Using
    End Function

    Public Function Delete(ByRef erMsg As String) As Boolean
        Using New MethodTimeLogger(GetType(Payee).GetMethod("Delete", New Type() {GetType(String).MakeByRefType()}), "AP.Classes", True, {erMsg})
            ' The flag is not reset if Save fails, so a later Save on this instance still sends
            ' IsDeleted as true.
            mIsDeleted = True
            Return Save(erMsg)
        End Using
    End Function

    'To detect redundant calls
    Private disposedValue As Boolean
    ''' <summary>
    ''' Any exception thrown while disposing lDT is swallowed. disposedValue is set even when
    ''' disposing is False, so later calls do nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        Using New MethodTimeLogger(GetType(Payee).GetMethod("Dispose", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), "AP.Classes", True, {disposing})
            If Not Me.disposedValue Then
                If disposing Then
                    Try
                        If lDT IsNot Nothing Then
                            lDT.Dispose()
                            lDT = Nothing
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End If
            Me.disposedValue = True
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' This tells the runtime not to call a finalizer for this instance, because its resources
        ' are already released.
        GC.SuppressFinalize(Me)
    End Sub

End Class
