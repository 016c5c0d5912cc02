''' <summary>
''' Extends the base directory listing option with a group name, a CWLayout flag and a loaded flag.
''' Objects built from a DataRow read these from the GroupName and CWLayout columns and are marked
''' loaded. Save runs the base save first, then issues its own UPDATE of CWLayout for this OptionID.
''' </summary>
Public Class ClientContactDirectoryListingOption
    Inherits Common_Objects.DirectoryListingOption

    Private mClientContactGroupName As String
    ''' <summary>
    ''' Stays True for objects built from an object type; the DataRow constructor overwrites it from
    ''' the row.
    ''' </summary>
    Private mCWLayout As Boolean = True
    Private mIsLoaded As Boolean

#Region " Public Properties "

    Public Property ClientContactGroupName As String
        Get
            Return mClientContactGroupName
        End Get
        Set(value As String)
            mClientContactGroupName = value
        End Set
    End Property

    Public Property CWLayout As Boolean
        Get
            Return mCWLayout
        End Get
        Set(value As Boolean)
            mCWLayout = value
        End Set
    End Property

    Public Property IsLoaded As Boolean
        Get
            Return mIsLoaded
        End Get
        Set(value As Boolean)
            mIsLoaded = value
        End Set
    End Property

#End Region

#Region " Constructors "
    Public Sub New(ByVal listingObjType As AlmeVo.Enums.ObjectTypes)
        MyBase.New(listingObjType)
        ' Starts not loaded, unlike the DataRow path, which sets True.
        mIsLoaded = False
    End Sub
    '
    Public Sub New(ByVal dr As DataRow)
        MyBase.New(dr)
        mClientContactGroupName = AlmeVo.xNullFunctions.sNull(dr("GroupName"))
        mCWLayout = AlmeVo.xNullFunctions.bNull(dr("CWLayout"))
        mIsLoaded = True
    End Sub

#End Region

#Region " Public Methods "
    Public Overloads Function Save(ByRef eMsg As String) As Boolean
        Dim sSQL As String = ""
        ' The CWLayout update runs only after the base save succeeds; a base failure returns False
        ' with eMsg as the base left it.
        If MyBase.Save(eMsg) Then
            sSQL = "UPDATE DirectoryListingOptions SET CWLayout = " & AlmeVo.xNullFunctions.bNull(mCWLayout) & " WHERE OptionID = " & AlmeVo.xNullFunctions.iNull(OptionID)
            ' A failed update falls through to Return False, with eMsg passed to ExecuteSQL.
            If DT.ExecuteSQL(sSQL, eMsg) Then Return True
        End If

        Return False
    End Function
#End Region
End Class
