' Represents one application of a payment to a charge and saves it through a stored procedure. A
' caller sets the IDs, amount, date and application type, then calls Save. Save builds the
' parameter array with LoadDBParameters, runs AR_SavePaymentApplication and reads the new row's ID
' back from the last parameter. The constructor used sets the default application type, and Amount
' is kept at two decimal places on every write and read.
Imports Caliber.Base
Imports Caliber.Exceptions
Imports AlmeVo
Imports SharedObjects.Globals
Imports System.Data.OleDb

''' <summary>
''' Binary serialization walks every field, so whatever is put in Tag must itself be serializable or
''' serializing the object fails.
''' </summary>
<Serializable()>
Public Class AppliedPayment
    Private mID As Integer
    Private mARTransChargeID As Integer
    Private mARTransPaymentID As Integer
    Private mPostingDate As Date
    Private mAmount As Decimal
    Private mGLTransactionID As Integer
    Private mTag As Object

    ''' <summary>
    ''' Both constructors overwrite this initial Unknown, so a new instance is Unknown only when
    ''' Unknown is passed to the constructor.
    ''' </summary>
    Private mApplicationType As AppliedPaymentApplicationTypes = AppliedPaymentApplicationTypes.Unknown

    Private mARTransChargeCCID As Integer = 0
    Private mRentalUnitID As Integer = 0

    Sub New(at As AppliedPaymentApplicationTypes)
        mApplicationType = at
    End Sub
    ''' <summary>
    ''' With no argument the payment counts as an automatic application.
    ''' </summary>
    Sub New()
        mApplicationType = AppliedPaymentApplicationTypes.AutoEntry
    End Sub

    ''' <summary>
    ''' Several members are aliases that share a number with another member; for example, Manual and
    ''' user both equal 2. Code comparing values cannot tell such aliases apart, and only the number
    ''' reaches the database. All values run from 0 to 11, so they fit the TinyInt parameter.
    ''' </summary>
    Public Enum AppliedPaymentApplicationTypes
        Unknown = 0
        AutoEntry = 1
        ManualEntry = 2
    ' Names the 005 (Caliber) files use.
    ARApplied = 3
    Refund = 4
        ' Names the 005 (Caliber) files use.
        Automatic = AutoEntry
        Manual = ManualEntry
        Standard = AutoEntry
        auto = AutoEntry
        user = ManualEntry
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        AppliedPayment = ARApplied
        Blanket = 5
        Clear = 6
        Posting = 7
    ' Names the 005 (Caliber) files use.
    ChargeReversal = 8
        ' A partial credit reversal (005 frmMCBTransactionAccount).
        PartialCreditReversal = 9
        ' Names the program (005) uses (deposit entry's application choices).
        DoNotApply = 10
        ApplyToSpecificInvoice = 11
    End Enum

    Public Property MyApplicationType As AppliedPaymentApplicationTypes
        Get
            Return mApplicationType
        End Get
        Set(ByVal value As AppliedPaymentApplicationTypes)
            mApplicationType = value
        End Set
    End Property
    Public Property Tag As Object
        Get
            Return mTag
        End Get
        Set(value As Object)
            mTag = value
        End Set
    End Property
    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal Value As Integer)
            mID = Value
        End Set
    End Property
    Public Property ARTransChargeID() As Integer
        Get
            Return mARTransChargeID
        End Get
        Set(ByVal Value As Integer)
            mARTransChargeID = Value
        End Set
    End Property
    Public Property ARTransChargeCCID() As Integer
        Get
            Return mARTransChargeCCID
        End Get
        Set(ByVal Value As Integer)
            mARTransChargeCCID = Value
        End Set
    End Property
    Public Property ARTransPaymentID() As Integer
        Get
            Return mARTransPaymentID
        End Get
        Set(ByVal Value As Integer)
            mARTransPaymentID = Value
        End Set
    End Property
    Public Property PostingDate() As Date
        Get
            Return mPostingDate
        End Get
        Set(ByVal Value As Date)
            mPostingDate = Value
        End Set
    End Property
    Public Property Amount() As Decimal
        Get
            ' Math.Round with two places rounds half to even by default, so setting 2.345 stores
            ' 2.34 while 2.355 stores 2.36. Rounding again on read changes nothing for a value
            ' that came through the setter.
            Return Math.Round(mAmount, 2)
        End Get
        Set(ByVal Value As Decimal)
            mAmount = Math.Round(Value, 2)
        End Set
    End Property
    Public Property GLTransactionID As Integer
        Get
            Return mGLTransactionID
        End Get
        Set(ByVal Value As Integer)
            mGLTransactionID = Value
        End Set
    End Property
    Public Property RentalUnitID As Integer
        Get
            Return mRentalUnitID
        End Get
        Set(ByVal Value As Integer)
            mRentalUnitID = Value
        End Set
    End Property

    Private Function LoadDBParameters() As OleDb.OleDbParameter()
        ' The output parameter @NewID must stay last, because Save reads the new ID from the final
        ' array element. The user ID comes from gUsr.RefID rather than from this object.
        Dim args As New ArrayList From {BuildParam(OleDb.OleDbType.Integer, iNull(mID), "@ID", ParameterDirection.Input, 0),
                                        BuildParam(OleDb.OleDbType.Integer, iNull(mARTransChargeID), "@ARTransChargeID", ParameterDirection.Input, 0),
                                        BuildParam(OleDb.OleDbType.Integer, iNull(mARTransPaymentID), "@ARTransPaymentID", ParameterDirection.Input, 0),
                                        BuildParam(OleDb.OleDbType.Decimal, decNull(mAmount), "@Amount", ParameterDirection.Input, 0),
                                        BuildParam(OleDb.OleDbType.Integer, iNull(mGLTransactionID), "@GLTransactionID", ParameterDirection.Input, 0),
                                        BuildParam(OleDb.OleDbType.Date, dNull(mPostingDate), "@PostingDate", ParameterDirection.Input, 0),
                                        BuildParam(OleDb.OleDbType.TinyInt, iNull(mApplicationType), "@ApplicationType", ParameterDirection.Input, 0),
                                        BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
                                        BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)}
        Return args.ToArray(GetType(OleDb.OleDbParameter))
    End Function
    Public Function Save(ByRef eMsg As String, ByRef localDT As CaliberData.Data) As Boolean
        Dim params() As OleDbParameter = LoadDBParameters()
        eMsg = ""
        ' When a payment ID is set but the charge ID is zero or less, Save returns False before
        ' the database is called, with eMsg empty and no message shown.
        If ARTransChargeID <= 0 And mARTransPaymentID > 0 Then
            Return False
        End If

        ' On a procedure failure the message is both shown to the user and returned in eMsg.
        If Not localDT.ExecuteSP("[AR_SavePaymentApplication]", params, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If

        ' An ID of zero from the output parameter means the procedure ran without creating a row,
        ' and Save reports that as a failure.
        mID = iNull(params(params.Length - 1).Value, 0)
        If mID = 0 Then
            eMsg = "Transaction failed for an unknown reason."
            Return False
        End If
        Return True
    End Function

End Class
