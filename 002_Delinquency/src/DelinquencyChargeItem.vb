' Holds one receivable charge row for the delinquency screens. The constructor copies the posting
' date, description, code, amounts and cost center from a DataRow, and the properties expose them
' for editing. BuildDGVRArray turns the item into cell values for a grid row. Selection is kept in
' Selected, but the grid row's checkbox value comes from the caller's argument instead.
Imports AlmeVo

Public Class DelinquencyChargeItem


#Region "Private Members"

    Private mPostingDate As Date
    Private mDesc As String = ""
    Private mPostingCode As String = ""
    Private mBalance As Decimal = 0
    Private mCharge As Decimal = 0
    Private mARTransactionID As Integer = 0
    Private mCostCenterID As Integer = 0
    Private mSelected As Boolean = False

#End Region

    Public Sub New(dr As DataRow)
        mPostingDate = xNullFunctions.dNull(dr("PostingDate"))
        mDesc = xNullFunctions.sNull(dr("Description"))
        mPostingCode = xNullFunctions.sNull(dr("PostingCode"))
        mBalance = xNullFunctions.decNull(dr("Balance"))
        mCharge = xNullFunctions.decNull(dr("Amount"))
        mCostCenterID = xNullFunctions.iNull(dr("CostCenterID"))
        ' ARTransactionID and Selected are optional columns, so queries that omit them still load.
        ' In that case the fields keep 0 and False.
        If dr.Table.Columns.Contains("ARTransactionID") Then
            mARTransactionID = xNullFunctions.iNull(dr("ARTransactionID"))
        End If
        If dr.Table.Columns.Contains("Selected") Then
            ' The value is read as an integer and then converted to Boolean, so any nonzero value
            ' marks the item selected.
            mSelected = xNullFunctions.iNull(dr("Selected"))
        End If
    End Sub

#Region "Public Properties"
    Public Property Selected As Boolean
        Get
            Return mSelected
        End Get
        Set(value As Boolean)
            mSelected = value
        End Set
    End Property


    Public Property CostCenterID() As Integer
        Get
            Return mCostCenterID
        End Get
        Set(ByVal Value As Integer)
            mCostCenterID = Value
        End Set
    End Property
    ''' <summary>
    ''' The property is typed as Object while its field is Integer, so any value assigned here is
    ''' converted to Integer on set.
    ''' </summary>
    Public Property ARTransactionID() As Object
        Get
            Return mARTransactionID
        End Get
        Set(ByVal Value As Object)
            mARTransactionID = Value
        End Set
    End Property
    Public Property PostingDate As Date
        Get
            Return mPostingDate
        End Get
        Set(value As Date)
            mPostingDate = value
        End Set
    End Property

    Public Property Description As String
        Get
            Return mDesc
        End Get
        Set(value As String)
            mDesc = value
        End Set
    End Property

    Public Property PostingCode As String
        Get
            Return mPostingCode
        End Get
        Set(value As String)
            mPostingCode = value
        End Set
    End Property

    Public Property Balance As Decimal
        Get
            Return mBalance
        End Get
        Set(value As Decimal)
            mBalance = value
        End Set
    End Property

    Public Property ChargeAmount As Decimal
        Get
            Return mCharge
        End Get
        Set(value As Decimal)
            mCharge = value
        End Set
    End Property

    ''' <summary>
    ''' Cell order is the checkbox (only when bCheckbox is True), posting date, charge, balance,
    ''' posting code and description, and it must match the grid's column order. FormatCurrency uses
    ''' the current culture with two decimals, so 1234.5 shows as $1,234.50 under US settings.
    ''' </summary>
    Public Function BuildDGVRArray(bCheckbox As Boolean, bChecked As Boolean) As Object()
        Dim cells As New ArrayList
        If bCheckbox Then
            cells.Add(IIf(bChecked, True, False))
        End If
        cells.Add(mPostingDate.ToShortDateString)
        cells.Add(FormatCurrency(mCharge, 2))
        cells.Add(FormatCurrency(mBalance, 2))
        cells.Add(mPostingCode)
        cells.Add(mDesc)
        Return cells.ToArray(GetType(Object))
    End Function



#End Region

End Class
