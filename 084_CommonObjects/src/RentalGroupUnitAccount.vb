' Holds a read-only view of one unit account row in a rental group, built from a DataRow, together
' with a Selected flag that callers can toggle.
Imports AlmeVo.xNullFunctions

Public Class RentalGroupUnitAccount
    Private mSelected As Boolean = False
    Private mAccountNumber As String = ""
    Private mGroupName As String = ""
    Private mDisplayName As String = ""
    Private mUnitAccountID As Integer = 0

    ''' <summary>
    ''' Reads the AccountNumber, GroupName, DisplayName and UnitAccountID columns through sNull and
    ''' iNull. A row lacking any of these columns throws here, because indexing a DataRow by name
    ''' requires the column to exist.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mAccountNumber = sNull(dr("AccountNumber"))
        mGroupName = sNull(dr("GroupName"))
        mDisplayName = sNull(dr("DisplayName"))
        mUnitAccountID = iNull(dr("UnitAccountID"))
    End Sub
    ''' <summary>
    ''' Selected is the only writable member and is not read from the row, so it always starts as
    ''' False.
    ''' </summary>
    Public Property Selected As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal value As Boolean)
            mSelected = value
        End Set
    End Property
    Public ReadOnly Property AccountNumber As String
        Get
            Return mAccountNumber
        End Get
    End Property
    Public ReadOnly Property DisplayName As String
        Get
            Return mDisplayName
        End Get
    End Property
    Public ReadOnly Property GroupName As String
        Get
            Return mGroupName
        End Get
    End Property
    Public ReadOnly Property UnitAccountID As Integer
        Get
            Return mUnitAccountID
        End Get
    End Property
End Class
