' Holds one group's unit-list display preferences, found by GroupID, as plain get/set properties
' over private fields with no validation. It is marked Serializable so GroupUnitListSettings can
' store it in a binary file, and the private fields, not the properties, are what gets written and
' read back.
Imports System.Drawing

<Serializable()> _
Public Class GroupUnitListSetting


    ''' <summary>
    ''' Field initializers only apply to newly constructed objects; a deserialized instance takes
    ''' every field value from the file instead.
    ''' </summary>
    Dim mColumnString As String = "0,2"
    Dim mShowSubGroups As Boolean = False
    Dim mBGColor As Color = Color.PaleGoldenrod
    ''' <summary>
    ''' GroupID has no initializer, so it stays 0 until set; GetSettingFromGroupID matches on this
    ''' value.
    ''' </summary>
    Dim mGroupID As Integer
    Dim mShowInactiveUnits As Boolean = False
    Dim mSortAddressesByStreetNumber As Boolean = False

    Public Property ColumnString() As String
        Get
            Return mColumnString
        End Get
        Set(ByVal value As String)
            mColumnString = value
        End Set
    End Property

    Public Property ShowInactiveUnits() As Boolean
        Get
            Return mShowInactiveUnits
        End Get
        Set(ByVal value As Boolean)
            mShowInactiveUnits = value
        End Set
    End Property

    Public Property ShowSubGroups() As Boolean
        Get
            Return mShowSubGroups
        End Get
        Set(ByVal value As Boolean)
            mShowSubGroups = value
        End Set
    End Property

    Public Property BGColor() As Color
        Get
            Return mBGColor
        End Get
        Set(ByVal value As Color)
            mBGColor = value
        End Set
    End Property

    Public Property GroupID() As Integer
        Get
            Return mGroupID
        End Get
        Set(ByVal value As Integer)
            mGroupID = value
        End Set
    End Property

    Public Property SortAddressesByStreetNumber() As Boolean
        Get
            Return mSortAddressesByStreetNumber
        End Get
        Set(ByVal value As Boolean)
            mSortAddressesByStreetNumber = value
        End Set
    End Property
End Class
