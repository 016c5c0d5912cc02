' Holds small data classes for invoice entry: a payee item that shows its text when converted to a
' string, a class whose construction triggers Globals.KillDT, a vendor code setting filled from a
' DataRow with null defaults, and a viewer page. The page keeps its bitmap in memory or spills it
' to a JPEG under the user settings temp folder. For a TIFF page, SaveToTempFolder writes the
' image, disposes it and keeps the file path. The Page getter later reloads the bitmap from that
' path when it is asked for again.
Imports System.ComponentModel
Imports C = CommonObjects

''' <summary>
''' ToString returns the payee text, so anything that displays an item through ToString shows Payee
''' rather than the type name.
''' </summary>
Public Class InvoicePayee

    Private mID As Integer = 0
    Private mText As String = ""
    Private mShortName As String = ""
    Private mTag As Object = Nothing
    Private mPayeeCode As String = ""
    ''' <summary>
    ''' No initializer, so the parameterless constructor leaves the type at the enum's zero value
    ''' until it is set.
    ''' </summary>
    Private mPayeeType As AlmeVo.Enums.ObjectTypes
#Region "Constructors"
    Public Sub New()

    End Sub

    ''' <summary>
    ''' PayeeCode and ShortName are not set here and stay empty strings until assigned.
    ''' </summary>
    Public Sub New(ByVal iid As Integer, ByVal stext As String, ByVal pt As AlmeVo.Enums.ObjectTypes)
        mID = iid
        mText = stext
        mPayeeType = pt
    End Sub

    ''' <summary>
    ''' The tag is carried along untouched, letting callers attach any object to the payee.
    ''' </summary>
    Public Sub New(ByVal iid As Integer, ByVal stext As String, ByVal pt As AlmeVo.Enums.ObjectTypes, ByVal otag As Object)
        mID = iid
        mText = stext
        mPayeeType = pt
        mTag = otag
    End Sub

#End Region
#Region "Properties"
    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property

    Public Property Payee() As String
        Get
            Return mText
        End Get
        Set(ByVal value As String)
            mText = value
        End Set
    End Property

    Public Property PayeeCode() As String
        Get
            Return mPayeeCode
        End Get
        Set(ByVal value As String)
            mPayeeCode = value
        End Set
    End Property

    Public Property PayeeType() As AlmeVo.Enums.ObjectTypes
        Get
            Return mPayeeType
        End Get
        Set(ByVal value As AlmeVo.Enums.ObjectTypes)
            mPayeeType = value
        End Set
    End Property

    Public Property ShortName() As String
        Get
            ' Falls back to the full text when no short name is set. With Payee "North Depot" and
            ' no short name, this returns "North Depot". Assigning "" restores the fallback.
            If mShortName = "" Then
                Return mText
            Else
                Return mShortName
            End If
        End Get
        Set(ByVal value As String)
            mShortName = value
        End Set
    End Property

    Public Property Tag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal value As Object)
            mTag = value
        End Set
    End Property

#End Region
    Public Overrides Function ToString() As String
        ' Logs timing under the "AP.New Invoice Entry" category. Any exception is logged and then
        ' rethrown, so callers still see it.
        Using _scopedMethodTimeLogger As LoggingService.MethodTimeLogger = New LoggingService.MethodTimeLogger(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry")
            Try
                Return mText
            Catch ex As Exception
                _scopedMethodTimeLogger.LogException("ToString", ex)
                Throw
            End Try
        End Using
    End Function


End Class
''' <summary>
''' Has no state of its own. Its only effect is the Globals.KillDT call made each time an instance
''' is constructed.
''' </summary>
Public Class KillDT
    Public Sub New()
        Globals.KillDT()
    End Sub
End Class

''' <summary>
''' Per vendor code client setting
''' </summary>
''' <remarks></remarks>
Public Class VendorCodeClientSetting
    ''' <summary>
    ''' With the parameterless constructor, the string fields stay Nothing and the integers stay 0
    ''' until set.
    ''' </summary>
    Private mVendorID As Integer
    Private mClientID As Integer
    Private mVendorCodeID As Integer
    Private mVendorCode As String
    Private mDescription As String
    Private mLinkID As Integer
    Private mExpenseGLAccountID As Integer
    Private mExpenseGLAccount As String
    Private mCostCenterID As Integer
    Private mCostCenter As String

    Public Property VendorID() As Integer
        Get
            Return mVendorID
        End Get
        Set(ByVal value As Integer)
            mVendorID = value
        End Set
    End Property

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property

    Public Property VendorCodeID() As Integer
        Get
            Return mVendorCodeID
        End Get
        Set(ByVal value As Integer)
            mVendorCodeID = value
        End Set
    End Property

    Public Property VendorCode() As String
        Get
            Return mVendorCode
        End Get
        Set(ByVal value As String)
            mVendorCode = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property

    Public Property LinkID() As Integer
        Get
            Return mLinkID
        End Get
        Set(ByVal value As Integer)
            mLinkID = value
        End Set
    End Property

    Public Property ExpenseGLAccountID() As Integer
        Get
            Return mExpenseGLAccountID
        End Get
        Set(ByVal value As Integer)
            mExpenseGLAccountID = value
        End Set
    End Property

    Public Property ExpenseGLAccount() As String
        Get
            Return mExpenseGLAccount
        End Get
        Set(ByVal value As String)
            mExpenseGLAccount = value
        End Set
    End Property

    Public Property CostCenterID() As Integer
        Get
            Return mCostCenterID
        End Get
        Set(ByVal value As Integer)
            mCostCenterID = value
        End Set
    End Property

    Public Property CostCenter() As String
        Get
            Return mCostCenter
        End Get
        Set(ByVal value As String)
            mCostCenter = value
        End Set
    End Property

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Reads ten columns by name, so the row's table must contain every one of them or the DataRow
    ''' indexer throws. Each value goes through iNull or sNull with a default of 0 and the flag
    ''' True; the string columns are also passed 0 as their default.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mVendorID = AlmeVo.xNullFunctions.iNull(dr("VendorID"), 0, True)
        mClientID = AlmeVo.xNullFunctions.iNull(dr("ClientID"), 0, True)
        mVendorCodeID = AlmeVo.xNullFunctions.iNull(dr("VendorCodeID"), 0, True)
        mVendorCode = AlmeVo.xNullFunctions.sNull(dr("VendorCode"), 0, True)
        mDescription = AlmeVo.xNullFunctions.sNull(dr("Description"), 0, True)
        mLinkID = AlmeVo.xNullFunctions.iNull(dr("LinkID"), 0, True)
        mExpenseGLAccountID = AlmeVo.xNullFunctions.iNull(dr("ExpenseGLAccountID"), 0, True)
        mExpenseGLAccount = AlmeVo.xNullFunctions.sNull(dr("ExpenseGLAccount"), 0, True)
        mCostCenterID = AlmeVo.xNullFunctions.iNull(dr("CostCenterID"), 0, True)
        mCostCenter = AlmeVo.xNullFunctions.sNull(dr("CostCenter"), 0, True)
    End Sub
End Class

''' <summary>
''' When NOT saving tiff images as multipage in the temp folders then we instead save each page as individual jpgs
''' This gives a performance gain, but we lose the ability to easily merge tiffs keeping page order together
''' Instead we condense the data into the ViewerImagePage class located here
''' </summary>
''' <remarks></remarks>
Public Class ViewerImagePage
    ''' <summary>
    ''' Becomes Nothing after a successful SaveToTempFolder; the image then lives only in the file
    ''' named by mFilename.
    ''' </summary>
    Private mPage As Bitmap
    Private mFilename As String
    Private mNote As String
    Private mSelected As Boolean = False
    Private mDocumentType As DocumentTypes
    Public Enum DocumentTypes
        None
        TIFF
        PDF
    End Enum
    Public Property Page() As Bitmap
        Get
            ' Reloads lazily only when there is no bitmap, the filename is non-empty and the type
            ' is TIFF. In VB a Nothing filename compares equal to "", so it counts as empty. If
            ' the file is gone, this returns Nothing. A reloaded bitmap stays cached until the
            ' next save.
            If mPage Is Nothing And mFilename <> "" And mDocumentType = DocumentTypes.TIFF Then
                If IO.File.Exists(mFilename) = True Then
                    mPage = Image.FromFile(mFilename)
                End If
            End If
            Return mPage
        End Get
        Set(ByVal value As Bitmap)
            mPage = value
        End Set
    End Property
    Public Property Filename() As String
        Get
            Return mFilename
        End Get
        Set(ByVal value As String)
            mFilename = value
        End Set
    End Property
    Public Property Note() As String
        Get
            Return mNote
        End Get
        Set(ByVal value As String)
            mNote = value
        End Set
    End Property
    Public Property Selected() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal value As Boolean)
            mSelected = value
        End Set
    End Property
    Public Property DocumentType() As DocumentTypes
        Get
            Return mDocumentType
        End Get
        Set(ByVal value As DocumentTypes)
            mDocumentType = value
        End Set
    End Property
    ''' <summary>
    ''' This is the only constructor, so every page is created with a document type.
    ''' </summary>
    Public Sub New(ByVal docType As DocumentTypes)
        mDocumentType = docType
    End Sub

    ''' <summary>
    ''' saves this as a jpg to the temp folder if possible
    ''' clears up memory
    ''' </summary>
    ''' <remarks></remarks>
    Public Function SaveToTempFolder() As Boolean
        Using _scopedMethodTimeLogger As LoggingService.MethodTimeLogger = New LoggingService.MethodTimeLogger(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry")
            Try
                ' Without a bitmap in memory nothing is written and the method falls through to
                ' return False.
                If mPage IsNot Nothing Then
                    ' The folder is joined to "temp\" by plain concatenation, so the settings path
                    ' must already end with a separator. The temp folder must also exist, or Save
                    ' throws; that exception is logged and rethrown.
                    Dim access_path As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                    Select Case mDocumentType
                        Case DocumentTypes.TIFF
                            ' Each call makes a new GUID name and overwrites mFilename. Saving a
                            ' reloaded page again therefore writes a second file, and the earlier
                            ' file is left on disk.
                            mFilename = access_path & "temp\" & Guid.NewGuid.ToString & ".jpg"
                            mPage.Save(mFilename, Imaging.ImageFormat.Jpeg)
                            ' Disposing and clearing the bitmap is what frees the memory. The Page
                            ' getter depends on the file just written to bring the image back.
                            mPage.Dispose()
                            mPage = Nothing
                            Return True
                        ' A PDF page is neither written nor released. Its bitmap stays in memory
                        ' and the method returns False.
                        Case DocumentTypes.PDF
                    End Select

                End If
                ' Nothing converts to False for a Boolean, so reaching here yields False when
                ' no TIFF page was saved.
                Return Nothing
            Catch ex As Exception
                ' Logs the failure with the method name before rethrowing, so a failed save does
                ' not return False silently.
                _scopedMethodTimeLogger.LogException("SaveToTempFolder", ex)
                Throw
            End Try
        End Using
    End Function
End Class
