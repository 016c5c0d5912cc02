' Maps one record of the WebLinks table to an object and writes it back. A DataRow fills the
' private fields through the xNullFunctions helpers, and the public properties expose those fields
' directly. Save and Delete build SQL text from the same fields and pass it to DT, with eMsg
' passed by reference to both calls. Save chooses between insert and update only by whether
' WebLinkID is zero, so a link read from the database is updated while a newly built one is
' inserted. The current user's gUsr.RefID is stamped as creator or modifier on every write.
Imports AlmeVo
Imports SharedObjects

Public Class WebLink
    Private mWebLinkID As Integer
    Private mClientID As Integer
    Private mCategoryID As Integer
    Private mLinkType As LinkTypes
    Private mLinkText As String
    Private mSubjectLine As String
    Private mEmails As String
    Private mURL As String
    Private mDisplayOrder As Integer
    Private mAuthType As Integer
    ''' <summary>
    ''' Nullable so that a link can have no parent, which keeps a missing parent apart from zero;
    ''' the other integer fields cannot hold that distinction.
    ''' </summary>
    Private mParentWebLinkID As Integer?

    Public Property WebLinkID As Integer
        Get
            Return mWebLinkID
        End Get
        Set(value As Integer)
            mWebLinkID = value
        End Set
    End Property
    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property
    Public Property CategoryID As Integer
        Get
            Return mCategoryID
        End Get
        Set(value As Integer)
            mCategoryID = value
        End Set
    End Property
    Public Property LinkType As LinkTypes
        Get
            Return mLinkType
        End Get
        Set(value As LinkTypes)
            mLinkType = value
        End Set
    End Property
    Public Property LinkText As String
        Get
            Return mLinkText
        End Get
        Set(value As String)
            mLinkText = value
        End Set
    End Property
    Public Property SubjectLine As String
        Get
            Return mSubjectLine
        End Get
        Set(value As String)
            mSubjectLine = value
        End Set
    End Property
    Public Property Emails As String
        Get
            Return mEmails
        End Get
        Set(value As String)
            mEmails = value
        End Set
    End Property
    Public Property URL As String
        Get
            Return mURL
        End Get
        Set(value As String)
            mURL = value
        End Set
    End Property
    Public Property DisplayOrder As Integer
        Get
            Return mDisplayOrder
        End Get
        Set(value As Integer)
            mDisplayOrder = value
        End Set
    End Property
    Public Property AuthType As Integer
        Get
            Return mAuthType
        End Get
        Set(value As Integer)
            mAuthType = value
        End Set
    End Property
    Public Property ParentWebLinkID As Integer?
        Get
            Return mParentWebLinkID
        End Get
        Set(value As Integer?)
            mParentWebLinkID = value
        End Set
    End Property
    ''' <summary>
    ''' Leaves WebLinkID at 0, so Save inserts a link built this way.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Every column read below must exist in the row, or DataRow.Item throws; each value passes
    ''' through the matching iNull or sNull helper with Nothing as its second argument.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mWebLinkID = xNullFunctions.iNull(dr.Item("WebLinkID"), Nothing, True)
        mClientID = xNullFunctions.iNull(dr.Item("ClientID"), Nothing, True)
        mCategoryID = xNullFunctions.iNull(dr.Item("CategoryID"), Nothing, True)
        mLinkType = xNullFunctions.iNull(dr.Item("LinkType"), Nothing, True)
        mLinkText = xNullFunctions.sNull(dr.Item("LinkText"), Nothing, True)
        mSubjectLine = xNullFunctions.sNull(dr.Item("SubjectLine"), Nothing, True)
        mEmails = xNullFunctions.sNull(dr.Item("Emails"), Nothing, True)
        mURL = xNullFunctions.sNull(dr.Item("URL"), Nothing, True)
        mDisplayOrder = xNullFunctions.iNull(dr.Item("DisplayOrder"), Nothing, True)
        mAuthType = xNullFunctions.iNull(dr.Item("AuthType"), Nothing, True)
        ' Bypasses the helpers so that a database NULL stays Nothing instead of becoming a number;
        ' any other value is converted from the row's Object to Integer?.
        mParentWebLinkID = If(dr.Item("ParentWebLinkID") Is DBNull.Value, Nothing, dr.Item("ParentWebLinkID"))
    End Sub
    ''' <summary>
    ''' Returns the DT call's result. Example: a link with WebLinkID 0 produces an INSERT that
    ''' records CreatedBy, while one with WebLinkID 42 produces an UPDATE ending in WHERE WebLinkID
    ''' = 42.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim sSql As String = ""
        If mWebLinkID = 0 Then
            sSql = "INSERT INTO WebLinks (ClientID, CategoryID, LinkType, LinkText, SubjectLine, Emails, URL, DisplayOrder, AuthType, CreatedBy, ParentWebLinkID) " &
            "VALUES (" & xNullFunctions.iNull(mClientID, 1, True) & ", " &
            xNullFunctions.iNull(mCategoryID, 1, True) & ", " &
            xNullFunctions.iNull(mLinkType, 1, True) & ", " &
            xNullFunctions.sNull(mLinkText, 1, True) & ", " &
            xNullFunctions.sNull(mSubjectLine, 1, True) & ", " &
            xNullFunctions.sNull(mEmails, 1, True) & ", " &
            xNullFunctions.sNull(mURL, 1, True) & ", " &
            xNullFunctions.iNull(mDisplayOrder, 1, True) & ", " &
            xNullFunctions.iNull(mAuthType, 1, True) & ", " &
            xNullFunctions.iNull(gUsr.RefID, 1, True) & ", " &
            xNullFunctions.iNull(mParentWebLinkID, 1, True) & ")"
            ' mWebLinkID is handed to InsertUnique along with the SQL, and that call's return
            ' value is Save's result.
            Return DT.InsertUnique(sSql, eMsg, mWebLinkID)
        Else
            ' ClientID is written only on insert, so the UPDATE leaves it unchanged; LastModified
            ' comes from the database clock through GETDATE() rather than from this machine.
            sSql = "UPDATE WebLinks SET " &
                "CategoryID = " & xNullFunctions.iNull(mCategoryID, 1, True) &
                ", LinkType = " & xNullFunctions.iNull(mLinkType, 1, True) &
                ", LinkText = " & xNullFunctions.sNull(mLinkText, 1, True) &
                ", SubjectLine = " & xNullFunctions.sNull(mSubjectLine, 1, True) &
                ", Emails = " & xNullFunctions.sNull(mEmails, 1, True) &
                ", URL = " & xNullFunctions.sNull(mURL, 1, True) &
                ", DisplayOrder = " & xNullFunctions.iNull(mDisplayOrder, 1, True) &
                ", AuthType = " & xNullFunctions.iNull(mAuthType, 1, True) &
                ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) &
                ", ParentWebLinkID=" & xNullFunctions.iNull(mParentWebLinkID, 1, True) &
                " WHERE WebLinkID = " & xNullFunctions.iNull(mWebLinkID, 1, True)
            Return DT.Update(sSql, eMsg)
        End If
    End Function
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sSql As String = ""

        ' Marks the row with IsDeleted = 1 instead of removing it, so the record stays in WebLinks
        ' and only the flag and the modification stamp change.
        sSql = "UPDATE WebLinks SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) &
            " WHERE WebLinkID = " & xNullFunctions.iNull(mWebLinkID, 1, True)

        Return DT.Update(sSql, eMsg)
    End Function
    ''' <summary>
    ''' Stored in the LinkType column as its integer value, 0 for Email and 1 for URL, through iNull
    ''' in Save, and read back the same way by the row constructor.
    ''' </summary>
    Public Enum LinkTypes As Integer
        Email = 0
        URL = 1
    End Enum
End Class
