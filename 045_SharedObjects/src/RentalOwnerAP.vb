''' <summary>
''' Read-only description of a rental unit's owner and tenant, built from a DataRow, whose
''' DisplayText is also what ToString returns. The row constructor copies each column through the
''' xNullFunctions helpers and then picks a side. If both the tenant account number and the tenant
''' display name are empty, it uses the owner's unit account ID and an "(O)-" text; otherwise it
''' uses the tenant's unit account ID and a "(T)-" text. For example, Address1 "12 Elm" with owner
''' name "Owner A" and no tenant gives "(O)-12 Elm Owner A". The parameterless constructor yields a
''' "NONE" entry with account ID 0.
''' </summary>
Public Class RentalOwnerAP
    Private mROAccountNumber As String = ""
    Private mRODisplayName As String = ""
    Private mAddress1 As String = ""
    Private mAddress2 As String = ""
    Private mLotNumber As String = ""
    Private mUnitNumber As String = ""
    Private mTenantAccountNumber As String = ""
    Private mTenantDisplayName As String = ""
    Private mRentalIdentifier As String = ""
    Private mUnitID As Integer = 0
    Private mCostCenterID As Integer = 0
    Private mRelevantUnitAccountID As Integer = 0
    Private mDisplayText As String = ""
    Public Sub New()
        mDisplayText = "NONE"
        mRelevantUnitAccountID = 0
    End Sub
    Public Sub New(ByVal dr As DataRow)
        mROAccountNumber = AlmeVo.xNullFunctions.sNull(dr("ROAccountNumber"), 0, True)
        mRODisplayName = AlmeVo.xNullFunctions.sNull(dr("RODisplayName"), 0, True)
        mAddress1 = AlmeVo.xNullFunctions.sNull(dr("Address1"), 0, True)
        mAddress2 = AlmeVo.xNullFunctions.sNull(dr("Address2"), 0, True)
        mLotNumber = AlmeVo.xNullFunctions.sNull(dr("LotNumber"), 0, True)
        mUnitNumber = AlmeVo.xNullFunctions.sNull(dr("UnitNumber"), 0, True)
        mTenantAccountNumber = AlmeVo.xNullFunctions.sNull(dr("TenantAccountNumber"), 0, True)
        mTenantDisplayName = AlmeVo.xNullFunctions.sNull(dr("TenantDisplayName"), 0, True)
        mRentalIdentifier = AlmeVo.xNullFunctions.sNull(dr("RentalIdentifier"), 0, True)
        mUnitID = AlmeVo.xNullFunctions.iNull(dr("UnitID"), 0, True)
        mCostCenterID = AlmeVo.xNullFunctions.iNull(dr("CostCenterID"), 0, True)
        If mTenantAccountNumber = "" And mTenantDisplayName = "" Then
            mRelevantUnitAccountID = AlmeVo.xNullFunctions.iNull(dr("ROUnitAccountID"), 0, True)
            mDisplayText = "(O)-" & mAddress1 & " " & mRODisplayName
        Else
            mRelevantUnitAccountID = AlmeVo.xNullFunctions.iNull(dr("TenantUnitAccountID"), 0, True)
            mDisplayText = "(T)-" & mAddress1 & " " & mTenantDisplayName
        End If


    End Sub
    Public ReadOnly Property ROAccountNumber() As String
        Get
            Return mROAccountNumber
        End Get
    End Property
    Public ReadOnly Property RODisplayName() As String
        Get
            Return mRODisplayName
        End Get
    End Property
    Public ReadOnly Property Address1() As String
        Get
            Return mAddress1
        End Get
    End Property
    Public ReadOnly Property Address2() As String
        Get
            Return mAddress2
        End Get
    End Property
    Public ReadOnly Property CostCenterID() As Integer
        Get
            Return mCostCenterID
        End Get
    End Property
    Public ReadOnly Property LotNumber() As String
        Get
            Return mLotNumber
        End Get
    End Property
    Public ReadOnly Property UnitNumber() As String
        Get
            Return mUnitNumber
        End Get
    End Property
    Public ReadOnly Property UnitID() As Integer
        Get
            Return mUnitID
        End Get
    End Property
    Public ReadOnly Property TenantAccountNumber() As String
        Get
            Return mTenantAccountNumber
        End Get
    End Property
    Public ReadOnly Property TenantDisplayName() As String
        Get
            Return mTenantDisplayName
        End Get
    End Property
    Public ReadOnly Property RentalIdentifier() As String
        Get
            Return mRentalIdentifier
        End Get
    End Property
    Public ReadOnly Property RelevantUnitAccountID() As Integer
        Get
            Return mRelevantUnitAccountID
        End Get
    End Property
    Public ReadOnly Property DisplayText() As String
        Get
            Return mDisplayText
        End Get
    End Property
    Public Overrides Function ToString() As String
        Return mDisplayText
    End Function
End Class
